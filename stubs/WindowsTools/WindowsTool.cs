// Stand-in for the Windows tools dscom32.exe / dscom.exe (type library export and registration) and
// regsvr32.exe (COM server registration), which don't exist off Windows. It takes the arguments,
// prints them and exits 0.
using System;

class WindowsTool
{
    static int Main(string[] args)
    {
        Console.WriteLine("  [{0}] {1}", AppDomain.CurrentDomain.FriendlyName, string.Join(" ", args));
        return 0;
    }
}
