// Example for part 001: dispose a ProtectedCleanup and show that ReleaseManaged and the base cleanup ran.
using System;

class Program
{
    static void Main()
    {
        var cleanup = new ProtectedCleanup();
        using (cleanup)
        {
            Console.WriteLine("in use: released {0}, base disposed {1}", cleanup.FirstCount, cleanup.IsDisposed);
        }
        Console.WriteLine("disposed: released {0}, base disposed {1}", cleanup.FirstCount, cleanup.IsDisposed);
    }
}
