/*
 * Dispose and the finalizer both end in the virtual Dispose(bool), which sets IsDisposed;
 * overrides that skip the base call leave it false.
 */
using System;

public abstract class DisposableBase : IDisposable
{
    public bool IsDisposed { get; private set; }

    public void Dispose()
    {
        Dispose(true);
        // Stops the finalizer from calling Dispose(false) again once Dispose has run.
        GC.SuppressFinalize(this);
    }

    ~DisposableBase()
    {
        Dispose(false);
    }

    protected virtual void Dispose(bool disposing)
    {
        IsDisposed = true;
    }
}
