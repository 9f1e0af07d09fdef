public partial class ProtectedCleanup : DisposableBase
{
    public int FirstCount;
    public int SecondCount;

    public ProtectedCleanup()
    {
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            // The finally makes the base disposal still run when ReleaseManaged throws.
            try
            {
                ReleaseManaged();
            }
            finally
            {
                base.Dispose(true);
            }
        }
        else
        {
            // When disposing is false, ReleaseManaged is skipped and only the base is disposed.
            base.Dispose(false);
        }
    }
}
