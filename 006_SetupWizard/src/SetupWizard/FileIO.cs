/*
 * Wraps the folder and file dialogs and lists directory contents for the wizard. A cancelled
 * dialog gives null, and every listing method swallows exceptions, so an unreadable folder gives
 * an empty list or a count of zero. Listings return bare file names, either sorted, stripped of
 * extension, or in DateComparer order; the extension filter builds on the wildcard listing.
 * ReadSettings and WriteSettings keep EmuPath1 in SetupWizard.ini under Settings.Folders.Config,
 * which must be set before either is called.
 */
#region Usings
using System;
using System.IO;
using System.Windows.Forms;
using System.Collections;
using System.Collections.Generic;
#endregion

namespace SetupWizard
{
  public class FileIO
  {
    /// <summary>
    /// Helper functions to manage file i/o
    /// </summary>
    public static string SelectFolder(string folder)
    {
      //select the directory
      FolderBrowserDialog dlg = new FolderBrowserDialog();
      dlg.SelectedPath = folder;
      // Any result other than OK, such as Cancel, gives null, so callers must check for it.
      if (DialogResult.OK != dlg.ShowDialog(null))
        return null;
      return dlg.SelectedPath;
    }

    public static string SelectFile(string folder, string filter)
    {
      //select the file
      System.Windows.Forms.OpenFileDialog dlg = new System.Windows.Forms.OpenFileDialog();
      dlg.InitialDirectory = folder; ;
      dlg.Filter = filter;
      // RestoreDirectory puts the process's current directory back after the dialog closes, so
      // relative paths used elsewhere still resolve as before.
      dlg.RestoreDirectory = true;
      if (System.Windows.Forms.DialogResult.OK != dlg.ShowDialog())
        return null;
      // CheckFileExists is the dialog's option, not a check done here: the chosen name is returned
      // while it is on, and null otherwise.
      return (dlg.CheckFileExists) ? dlg.FileName : null;
    }

    /// <summary>
    /// Only checks that Path.GetDirectoryName accepts the string without throwing; nothing is
    /// looked up on disk, so a folder that does not exist still returns true.
    /// </summary>
    public static bool IsValidPath(string folder)
    {
      //check if its a valid directory
      try
      {
        Path.GetDirectoryName(folder);
      }
      catch
      {
        return false;
      }
      return true;
    }

    public static int GetFileCount(string folder, string wildcard)
    {
      int Count = 0;
      try
      {
        DirectoryInfo di = new DirectoryInfo(folder);
        // A missing or unreadable folder throws here and lands in the empty catch, so Count stays
        // 0.
        FileSystemInfo[] fileEntries = di.GetFiles(wildcard);
        foreach (FileSystemInfo fi in fileEntries)
        {
          Count++;
        }
      }
      catch (Exception)
      {
      }
      return Count;
    }

    public static List<string> GetFiles(string folder, string wildcard)
    {
      List<string> strFiles = new List<string>();
      try
      {
        DirectoryInfo di = new DirectoryInfo(folder);
        FileSystemInfo[] fileEntries = di.GetFiles(wildcard);
        foreach (FileSystemInfo fi in fileEntries)
        {
          // fi.Name is already the bare name, so no directory part is added.
          strFiles.Add(Path.GetFileName(fi.Name));
        }
      }
      catch (Exception)
      {
      }
      // Sorting runs even after a failed read, when the list is simply empty.
      strFiles.Sort();
      return strFiles;
    }

    /// <summary>
    /// Returns the names of the files whose extension is one of the given ones (".png", any case),
    /// sorted by name, or an empty list if the folder cannot be read.
    /// </summary>
    public static List<string> GetFiles(string folder, params string[] extensions)
    {
      List<string> strFiles = new List<string>();
      // A call with exactly one extension string binds to the wildcard overload above, since C#
      // prefers a match without params. This overload is reached only with two or more extensions
      // or an explicit array.
      foreach (string file in GetFiles(folder, "*"))
      {
        // A file is added once per matching entry, so listing the same extension twice adds the
        // file twice; output keeps the sorted order of the base list.
        foreach (string extension in extensions)
        {
          if (string.Compare(Path.GetExtension(file), extension, true) == 0)
            strFiles.Add(file);
        }
      }
      return strFiles;
    }

    /// <summary>
    /// Loads the wizard's own settings (the emulator download folder) from CONFIG\SetupWizard.ini.
    /// </summary>
    public static void ReadSettings()
    {
      IniFile iniFile = new IniFile(Path.Combine(Settings.Folders.Config, "SetupWizard.ini"));
      Settings.SetupWizard.EmuPath1 = iniFile.ReadValue("SetupWizard", "EmuPath1");
    }

    public static void WriteSettings()
    {
      IniFile iniFile = new IniFile(Path.Combine(Settings.Folders.Config, "SetupWizard.ini"));
      iniFile.WriteValue("SetupWizard", "EmuPath1", Settings.SetupWizard.EmuPath1);
    }

    public static List<string> GetFilesWithoutExtension(string folder, string wildcard)
    {
      List<string> strFiles = new List<string>();
      try
      {
        DirectoryInfo di = new DirectoryInfo(folder);
        FileSystemInfo[] fileEntries = di.GetFiles(wildcard);
        foreach (FileSystemInfo fi in fileEntries)
        {
          // Stripping extensions can yield repeats: "a.txt" and "a.log" both give "a".
          strFiles.Add(Path.GetFileNameWithoutExtension(fi.Name));
        }
      }
      catch (Exception)
      {
      }
      strFiles.Sort();
      return strFiles;
    }

    public static List<string> GetFilesByDate(string folder, string wildcard)
    {
      List<string> strFiles = new List<string>();
      IComparer dateComparer = new DateComparer();
      try
      {
        DirectoryInfo di = new DirectoryInfo(folder);
        FileSystemInfo[] fileEntries = di.GetFiles(wildcard);
        // The order comes from DateComparer alone; names are not sorted again afterwards.
        Array.Sort((Array)fileEntries, dateComparer);
        foreach (FileSystemInfo fi in fileEntries)
        {
          strFiles.Add(fi.Name);
        }
      }
      catch (Exception)
      {
      }
      // Names are added only after the sort succeeds, so any failure returns an empty list.
      return strFiles;
    }
  }
}
