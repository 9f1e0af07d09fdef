/*
 * Registers the program's COM API on this machine and prints progress to the console. Register
 * calls RegisterNETCore for the x86 build and then the x64 build of each listed assembly. Each
 * call runs external tools to export and register a type library, then registers the comhost DLL.
 * Register then finds the executable, derives a version string, and passes both to
 * RegisterNETCoreMain. That method writes the ProgID, CLSID and LocalServer32 keys under
 * HKEY_LOCAL_MACHINE. All paths are resolved against AppContext.BaseDirectory.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;

internal class cRegister
{
    internal static void Register()
    {
        string exeName = "Perform3D.exe";

        // Each name is registered twice below, from the x86 and x64 subfolders of NativeAPI.
        var dllNamesList = new List<string>() { "Perform3Dv1.dll" };

        Console.WriteLine();
        Console.WriteLine("*** Perform3D API Registration Tool ***");
        Console.WriteLine();

        string assemblyName;
        string fullPathToExe;
        foreach (var dllName in dllNamesList)
        {
            Console.WriteLine(" Registering {0} (32 bit)...", dllName);
            // Done! means only that no exception escaped, because a failing external tool is
            // reported inside RegisterNETCore but still returns true.
            if (RegisterNETCore(dllName, true))
            {
                Console.WriteLine("Done!");
            }

            Console.WriteLine(" Registering {0} (64 bit)...", dllName);
            if (RegisterNETCore(dllName, false))
            {
                Console.WriteLine("Done!");
            }
        }

        Console.WriteLine();

        Console.WriteLine(" Registering {0}: ", exeName);

        assemblyName = exeName;
        fullPathToExe = Path.Combine(AppContext.BaseDirectory, assemblyName);

        Console.Write("  at {0} ", fullPathToExe);

        // A missing executable stops the run before any ProgID or CLSID value is written, but the
        // DLL registrations above have already run.
        if (!File.Exists(fullPathToExe))
        {
            Console.WriteLine();
            Console.WriteLine("File not found!");
            return;
        }

        FileVersionInfo fileVersionInfo = FileVersionInfo.GetVersionInfo(fullPathToExe);
        var version = string.Format("{0}.{1}.{2}.0", fileVersionInfo.ProductMajorPart, fileVersionInfo.ProductMinorPart, fileVersionInfo.ProductBuildPart);

        Console.WriteLine("  version {0} ", version);

        if (RegisterNETCoreMain(fullPathToExe, version))
        {
            Console.WriteLine("Done!");
        }
    }

    /// <summary>
    /// Writes the class registration for the out-of-process server, and exeVersion becomes a subkey
    /// under LocalServer32 that holds the same path.
    /// </summary>
    internal static bool RegisterNETCoreMain(string fullPathToExe, string exeVersion)
    {
        try
        {
            // Register the ProgID for the native API
            var valImpl = "ZENLELIX.Perform3D.API.Pf3DObject";
            // Registry.SetValue creates missing keys. Writing under HKEY_LOCAL_MACHINE needs
            // administrative rights, and a denial throws into the catch below, while values
            // already set stay written.
            Registry.SetValue($"HKEY_LOCAL_MACHINE\\Software\\Classes\\{valImpl}", "", valImpl);

            // Also register the CLSID for the native API
            var valCLSID = "{11802BD3-0155-4765-BCE5-677CD3021E76}";
            Registry.SetValue($"HKEY_LOCAL_MACHINE\\Software\\Classes\\{valImpl}{"\\CLSID"}", "", valCLSID);
            // The ProgID and CLSID keys point at each other, so the class can be found from either
            // name.
            Registry.SetValue($"HKEY_LOCAL_MACHINE\\Software\\Classes\\CLSID\\{valCLSID}", "", valImpl);

            // Also, finally, register the EXE itself
            var hklm = $"HKEY_LOCAL_MACHINE\\Software\\Classes\\CLSID\\{valCLSID}{"\\LocalServer32"}";
            Registry.SetValue(hklm, "", fullPathToExe);
            Registry.SetValue(hklm + "\\" + exeVersion, "", fullPathToExe);

            Registry.SetValue($"HKEY_LOCAL_MACHINE\\Software\\Classes\\CLSID\\{valCLSID}\\ProgId", "", valImpl);

            return true;
        }
        catch (Exception ex)
        {
            Console.WriteLine("Error: " + ex.Message);
            return false;
        }
    }

    /// <summary>
    /// Handles one assembly for one bitness in three steps: export its type library, register it,
    /// then register its comhost DLL with regsvr32. The paths stay relative until they are combined
    /// below.
    /// </summary>
    internal static bool RegisterNETCore(string assemblyName, bool is32bit)
    {
        // Figure out the associated type library name
        string tlbName = Path.ChangeExtension(assemblyName, "tlb");
        string assemblyPath = "NativeAPI\\";
        string typelibExport = "NativeAPI\\";
        string toolPath = "NativeAPI\\";

        if (is32bit)
        {
            assemblyPath = assemblyPath + "x86\\" + assemblyName;
            typelibExport = typelibExport + "x86\\" + tlbName;
            toolPath = toolPath + "x86\\" + "dscom32.exe";
        }
        else
        {
            assemblyPath = assemblyPath + "x64\\" + assemblyName;
            typelibExport = typelibExport + "x64\\" + tlbName;
            toolPath = toolPath + "x64\\" + "dscom.exe";
        }

        // Set up the event tracker
        try
        {
            string originator = "RegisterPerform3D";
            string appLog = "Application";
            string tellall = "Registering " + assemblyPath + " with " + toolPath;
            // Event logging is best effort, because creating a source can throw without enough
            // rights. Any exception is swallowed, and the message shows the paths before they are
            // made absolute.
            if (!EventLog.SourceExists(originator))
            {
                EventLog.CreateEventSource(originator, appLog);
            }
            EventLog.WriteEntry(originator, tellall);
        }
        catch (Exception)
        {
        }

        assemblyPath = Path.Combine(AppContext.BaseDirectory, assemblyPath);
        typelibExport = Path.Combine(AppContext.BaseDirectory, typelibExport);
        toolPath = Path.Combine(AppContext.BaseDirectory, toolPath);

        try
        {
            string args = " --silent";

            // Set up the string to call the DSCOM tool
            args = "tlbexport " + "\"" + assemblyPath + "\"" + " --out " + "\"" + typelibExport + "\"" + args;

            // Execute the external process with the specified arguments and wait for it to finish
            Process process = new Process();

            // Configure the process start info
            ProcessStartInfo startInfo = process.StartInfo;
            // The tool path is absolute, so it is resolved against the base directory rather
            // than the working directory.
            startInfo.FileName = toolPath;
            startInfo.Arguments = args;
            startInfo.WindowStyle = ProcessWindowStyle.Hidden;      

            // Start the process
            if (!process.Start())
            {
                Console.WriteLine("Error: Could not export type library: " + assemblyName);
            }
            else
            {
                // The wait must come before ExitCode is read, and it makes sure the .tlb exists
                // before the register step uses it.
                process.WaitForExit();

                // A nonzero exit is only printed, and the method goes on to the next step.
                if (process.ExitCode != 0)
                {
                    Console.WriteLine("Error: Failed to export type library: " + assemblyName);
                }
            }

            args = "tlbregister " + "\"" + typelibExport + "\"";

            // Execute the external process with the specified arguments and wait for it to finish
            process = new Process();

            // Configure the process start info
            startInfo = process.StartInfo;
            startInfo.FileName = toolPath;
            startInfo.Arguments = args;
            startInfo.WindowStyle = ProcessWindowStyle.Hidden;

            // Start the process
            if (!process.Start())
            {
                Console.WriteLine("Error: Could not register type library:" + tlbName);
            }
            else
            {
                process.WaitForExit();

                if (process.ExitCode != 0)
                {
                    Console.WriteLine("Error: Failed to register type library:" + tlbName);
                }
            }

            // register the dll itself
            var dllName = Path.ChangeExtension(assemblyName, "comhost.dll");
            // ChangeExtension replaces only the last extension, so ...\x64\Perform3Dv1.dll becomes
            // ...\x64\Perform3Dv1.comhost.dll.
            var comhostPath = Path.ChangeExtension(assemblyPath, "comhost.dll");

            // The /s switch makes regsvr32 run without showing a message box.
            string registerDlllCommand = "/s \"" + comhostPath + "\"";

            // Run the regsvr32 command
            process = new Process();

            // Configure the process start info
            startInfo = process.StartInfo;
            startInfo.FileName = "regsvr32.exe";
            startInfo.Arguments = registerDlllCommand;
            startInfo.WindowStyle = ProcessWindowStyle.Hidden;

            if (!process.Start())
            {
                Console.WriteLine("Error: Could not register comhost dll: " + dllName);
            }
            else
            {
                process.WaitForExit();

                if (process.ExitCode != 0)
                {
                    Console.WriteLine("Error: Failed to register comhost dll: " + dllName);
                }
            }

            // True means only that nothing threw, since a missing tool makes Process.Start throw;
            // it does not mean every step exited with zero.
            return true;
        }
        catch (Exception ex)
        {
            // An exception skips the remaining steps for this assembly and bitness, and the caller
            // then prints no Done!.
            Console.WriteLine("Error: " + ex.Message);
            return false;
        }
    }
}
