public partial class ProtectedCleanup
{
    protected virtual void ReleaseManaged()
    {
        // Each call adds one to FirstCount, so repeated releases are each counted.
        FirstCount++;
    }
}
