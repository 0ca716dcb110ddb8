/*
 * Checks the shared IniFile against real files: section and key names match regardless of case,
 * long values come back whole, and anything missing reads as an empty string. Two instances
 * writing one path both reach the file, a null value removes its key, and writing where no file
 * can be made is silent.
 */
using System;
using System.IO;
using Xunit;

/// <summary>The profile rules every part's settings rest on (the shared IniFile).</summary>
public class IniFileTests
{
    static string NewPath()
    {
        // The GUID folder keeps each call's file apart, and no folder is created here, so the
        // write test's file exists only through the writes.
        return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "sub", "test.ini");
    }

    [Fact]
    public void ReadsWholeValuesCaseInsensitivelyAndMissingAsEmpty()
    {
        string path = NewPath();
        Directory.CreateDirectory(Path.GetDirectoryName(path));
        string longValue = new string('1', 300);
        // The file opens with a comment line and puts spaces around SnapPath's equals sign, which
        // the read is expected to drop.
        File.WriteAllText(path, "; comment\n[General]\nSnapPath = C:\\Snaps\nCombo=" + longValue + "\n");
        IniFile ini = new IniFile(path);
        Assert.Equal("C:\\Snaps", ini.ReadValue("GENERAL", "snappath"));
        Assert.Equal(longValue, ini.IniReadValue("General", "Combo"));
        Assert.Equal("", ini.ReadValue("General", "Missing"));
        Assert.Equal("", ini.ReadValue("Nope", "SnapPath"));
        Assert.Equal("", new IniFile(NewPath()).ReadValue("General", "SnapPath"));
        // The programs' own backslash paths (under MONO_IOMAP=all).
        Environment.CurrentDirectory = Path.GetDirectoryName(Path.GetDirectoryName(path));
        Assert.Equal("C:\\Snaps", new IniFile("sub\\test.ini").ReadValue("General", "SnapPath"));
    }

    [Fact]
    public void WritesReachTheFileAndNullDeletesTheKey()
    {
        string path = NewPath();
        IniFile first = new IniFile(path);
        IniFile second = new IniFile(path);
        first.WriteValue("Plugin_1", "Name", "a.dll");
        second.WriteValue("plugin_1", "Enabled", "True");
        first.WriteValue("Plugin_2", "Name", "");
        first.WriteValue("PLUGIN_1", "NAME", "b.dll");
        second.WriteValue("Plugin_2", "Name", null);
        // Trace: Plugin_1 takes Name and Enabled from both instances, and the later NAME write
        // replaces the value and the key's spelling. The null write empties Plugin_2, which stays
        // as a bare header after a blank separator line.
        Assert.Equal(new[] { "[Plugin_1]", "NAME=b.dll", "Enabled=True", "", "[Plugin_2]" }, File.ReadAllLines(path));
    }

    [Fact]
    public void WritingWhereNoFileCanBeMadeDoesNotThrow()
    {
        // GetTempFileName creates a file, so a folder path beneath it can never be made.
        string blocker = Path.GetTempFileName();
        IniFile ini = new IniFile(Path.Combine(blocker, "CONFIG", "GameEx.ini"));
        ini.IniWriteValue("Plugin_1", "Enabled", null);
        ini.IniWriteValue("Plugin_1", "Enabled", "True");
        Assert.Equal("", ini.IniReadValue("Plugin_1", "Enabled"));
    }
}
