/*
 * Runs the registration tool as its own process from a fresh temporary folder, with Mono's
 * file-based registry pointed at a private folder, then reads the values.xml file Mono keeps for
 * each key. With the server executable present it expects the ProgID, CLSID, ProgID back-link and
 * LocalServer32 keys, the last also under its version. Without the executable it expects a message
 * and no LocalMachine folder at all.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

public class RegisterTests
{
    /// <summary>
    /// Lower case because key folder paths are built from it; the value stored under the ProgID is
    /// matched in upper case.
    /// </summary>
    const string Clsid = "{11802bd3-0155-4765-bce5-677cd3021e76}";
    const string Classes = "LocalMachine/software/classes/";

    // Lays out the tool (with or without Perform3D.exe beside it) and the tool stand-ins, runs it
    // from another folder under its own Mono registry store and returns its output and the store's
    // folder.
    static (string output, string registry, string exe) Run(bool withExe)
    {
        // A new Guid per run keeps each run's folders apart, even when tests run at once.
        string root = Path.Combine(Path.GetTempPath(), "reg" + Guid.NewGuid().ToString("N"));
        string here = AppDomain.CurrentDomain.BaseDirectory;
        string tool = Path.Combine(root, "tool"), work = Path.Combine(root, "work"), registry = Path.Combine(root, "registry");
        Directory.CreateDirectory(tool);
        Directory.CreateDirectory(work);
        Directory.CreateDirectory(Path.Combine(tool, "NativeAPI", "x86"));
        Directory.CreateDirectory(Path.Combine(tool, "NativeAPI", "x64"));
        File.Copy(Path.Combine(here, "RegisterPerform3D.exe"), Path.Combine(tool, "RegisterPerform3D.exe"));
        if (withExe) File.Copy(Path.Combine(here, "Perform3D.exe"), Path.Combine(tool, "Perform3D.exe"));
        string stand = Path.Combine(here, "WindowsTool.exe");
        // The same WindowsTool.exe is copied under the names dscom32.exe, dscom.exe and
        // regsvr32.exe, the last into the working folder rather than beside the tool.
        File.Copy(stand, Path.Combine(tool, "NativeAPI", "x86", "dscom32.exe"));
        File.Copy(stand, Path.Combine(tool, "NativeAPI", "x64", "dscom.exe"));
        File.Copy(stand, Path.Combine(work, "regsvr32.exe"));

        var start = new ProcessStartInfo(Path.Combine(tool, "RegisterPerform3D.exe"))
        {
            WorkingDirectory = work,
            UseShellExecute = false,
            RedirectStandardOutput = true,
        };
        // MONO_IOMAP=all makes Mono ignore path case and separators, and MONO_REGISTRY_PATH moves
        // the registry store into this run's folder.
        start.EnvironmentVariables["MONO_IOMAP"] = "all";
        start.EnvironmentVariables["MONO_REGISTRY_PATH"] = registry;
        using (var p = Process.Start(start))
        {
            // Reading all output before WaitForExit keeps the child from blocking on a full output
            // pipe.
            string output = p.StandardOutput.ReadToEnd();
            p.WaitForExit();
            return (output, registry, Path.Combine(tool, "Perform3D.exe"));
        }
    }

    static string Value(string registry, string key)
    {
        // Mono stores each key as a folder path holding a values.xml file.
        string file = Path.Combine(registry, key, "values.xml");
        Assert.True(File.Exists(file), "missing key " + key);
        return File.ReadAllText(file);
    }

    [Fact]
    public void RegisterWritesProgIdClsidAndServerKeys()
    {
        var (output, registry, exe) = Run(true);
        Assert.Contains("version 10.0.0.0", output);
        Assert.DoesNotContain("Error", output);
        Assert.Contains("{11802BD3-0155-4765-BCE5-677CD3021E76}", Value(registry, Classes + "zenlelix.perform3d.api.pf3dobject/clsid"));
        Assert.Contains("ZENLELIX.Perform3D.API.Pf3DObject", Value(registry, Classes + "clsid/" + Clsid));
        Assert.Contains("ZENLELIX.Perform3D.API.Pf3DObject", Value(registry, Classes + "clsid/" + Clsid + "/progid"));
        Assert.Contains(exe, Value(registry, Classes + "clsid/" + Clsid + "/localserver32"));
        Assert.Contains(exe, Value(registry, Classes + "clsid/" + Clsid + "/localserver32/10.0.0.0"));
    }

    [Fact]
    public void MissingExecutableWritesNoKey()
    {
        var (output, registry, _) = Run(false);
        Assert.Contains("File not found!", output);
        // No LocalMachine folder means not even an empty key was created.
        Assert.False(Directory.Exists(Path.Combine(registry, "LocalMachine")));
    }
}
