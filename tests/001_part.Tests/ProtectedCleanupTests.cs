/*
 * Checks, through a recording subclass, that Dispose runs ReleaseManaged before the base cleanup
 * marks the object disposed. It also checks that the base cleanup still runs when ReleaseManaged
 * throws, and that Dispose(false) skips ReleaseManaged.
 */
using System;
using Xunit;

public class ProtectedCleanupTests
{
    class Recording : ProtectedCleanup
    {
        public bool Throw;
        public bool BaseDisposedFirst;
        protected override void ReleaseManaged()
        {
            // This is read before base.ReleaseManaged, so the first test can confirm IsDisposed is
            // still false when the managed release starts.
            BaseDisposedFirst = IsDisposed;
            base.ReleaseManaged();
            if (Throw) throw new InvalidOperationException("release failed");
        }
        public void Finalise() => Dispose(false);
    }

    [Fact]
    public void DisposeReleasesManagedThenBase()
    {
        var c = new Recording();
        c.Dispose();
        Assert.Equal(1, c.FirstCount);
        Assert.False(c.BaseDisposedFirst);
        Assert.True(c.IsDisposed);
    }

    [Fact]
    public void BaseCleanupRunsWhenReleaseManagedThrows()
    {
        var c = new Recording { Throw = true };
        Assert.Throws<InvalidOperationException>(() => c.Dispose());
        Assert.True(c.IsDisposed);
    }

    [Fact]
    public void FinaliserPathRunsOnlyTheBase()
    {
        var c = new Recording();
        c.Finalise();
        Assert.Equal(0, c.FirstCount);
        Assert.True(c.IsDisposed);
    }
}
