using System;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;
using Xunit;

// AdminUtils.exe change_save_directory 0|1|2, run as the administrator (root) would run it.
public class ChangeSaveDirectoryTests
{
    static readonly string BinDir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd('/', '\\');
    static readonly string LastFolder = Path.GetFileName(BinDir);
    const string KeyPath = "Software\\Contoso\\Brivavik\\";

    static string Run(string arg)
    {
        var psi = new ProcessStartInfo("mono", "\"" + Path.Combine(BinDir, "AdminUtils.exe") + "\" change_save_directory " + arg) {
            UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardInput = true, WorkingDirectory = BinDir
        };
        psi.EnvironmentVariables["MONO_IOMAP"] = "all";
        using (var p = Process.Start(psi)) {
            p.StandardInput.Close(); // the error path waits for a key
            string output = p.StandardOutput.ReadToEnd();
            Assert.True(p.WaitForExit(60000));
            return output;
        }
    }

    static object RecordedChoice()
    {
        using (var key = Registry.LocalMachine.OpenSubKey(KeyPath + LastFolder))
            return key?.GetValue("TallennusKansio");
    }

    [Fact]
    public void InstallFolderAndPerUserFolderAreRecorded()
    {
        Assert.Equal("", Run("0"));
        Assert.Equal(0, RecordedChoice());

        string perUser = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
            "AdminUtils", "AdminUtils", "1.0.0", LastFolder);
        if (Directory.Exists(perUser)) Directory.Delete(perUser);
        Assert.Equal("", Run("1"));
        Assert.True(Directory.Exists(perUser));
        Assert.Equal(1, RecordedChoice());
    }

    [Fact]
    public void SharedFolderStopsOnMonosMissingAclSupport()
    {
        // A new shared folder gets access rights for all users, which Mono can't set.
        string shared = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
            "AdminUtils", "AdminUtils", "1.0.0", LastFolder);
        if (Directory.Exists(shared)) Directory.Delete(shared);
        Assert.Contains("PlatformNotSupportedException", Run("2"));
        Assert.True(Directory.Exists(shared));
    }

    [Fact]
    public void NonNumberPrintsTheError()
    {
        Assert.Contains("FormatException", Run("x"));
    }
}
