/*
 * Wraps the WinForms file and folder dialogs in Try methods. TryOpenFile and TrySaveFile hand a
 * new dialog to Run, which sets a filter from the extension, picks a starting folder, preselects
 * the current file name, shows the dialog modally and disposes it. The chosen path comes back
 * through the out parameter and is null on Cancel. TryGetWav then shortens that path so it is
 * relative to its folder.
 */
using System;
using System.IO;
using System.Windows.Forms;

/// <summary>
/// The file and folder dialogs of the config editor and the LED/LCD plugin: each returns true and the
/// chosen path on OK, false on Cancel. Apart from the setup wizard's own SetupWizard.FileIO.
/// </summary>
public static class FileIO
{
    private static string Filter(string extension)
    {
        string ext = extension.TrimStart('.');
        // The leading dot is optional. Both ".wav" and "wav" give "WAV files (*.wav)|*.wav|All
        // files (*.*)|*.*".
        return ext.ToUpper() + " files (*." + ext + ")|*." + ext + "|All files (*.*)|*.*";
    }

    private static bool Run(FileDialog dialog, IWin32Window owner, string initialFolder, string currentFile, string extension, out string fileName)
    {
        fileName = null;
        // The dialog passed in is disposed here, so a caller cannot show it again after Run
        // returns.
        using (dialog)
        {
            dialog.Filter = Filter(extension);
            dialog.DefaultExt = extension.TrimStart('.');
            // An existing initialFolder wins. Otherwise the folder of currentFile, resolved
            // against the working directory, is used if it exists. Otherwise the dialog keeps its
            // own default.
            if (!String.IsNullOrEmpty(initialFolder) && Directory.Exists(initialFolder))
                dialog.InitialDirectory = initialFolder;
            else if (!String.IsNullOrEmpty(currentFile) && Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(currentFile))))
                dialog.InitialDirectory = Path.GetDirectoryName(Path.GetFullPath(currentFile));
            if (!String.IsNullOrEmpty(currentFile))
                dialog.FileName = Path.GetFileName(currentFile);
            if (dialog.ShowDialog(owner) != DialogResult.OK)
                return false;
            fileName = dialog.FileName;
            return true;
        }
    }

    public static bool TryOpenFile(IWin32Window owner, string initialFolder, string currentFile, string extension, out string fileName)
    {
        return Run(new OpenFileDialog(), owner, initialFolder, currentFile, extension, out fileName);
    }

    public static bool TrySaveFile(IWin32Window owner, string initialFolder, string currentFile, string extension, out string fileName)
    {
        SaveFileDialog dialog = new SaveFileDialog();
        dialog.OverwritePrompt = true;
        return Run(dialog, owner, initialFolder, currentFile, extension, out fileName);
    }

    public static bool TryGetExe(IWin32Window owner, out string exe)
    {
        return TryOpenFile(owner, null, null, ".exe", out exe);
    }

    public static bool TryGetFolder(IWin32Window owner, out string path)
    {
        path = null;
        using (FolderBrowserDialog dialog = new FolderBrowserDialog())
        {
            if (dialog.ShowDialog(owner) != DialogResult.OK)
                return false;
            path = dialog.SelectedPath;
            return true;
        }
    }

    /// <summary>The chosen .wav, relative to folder when it lies inside it.</summary>
    public static bool TryGetWav(IWin32Window owner, string folder, out string fileName)
    {
        if (!TryOpenFile(owner, folder, null, ".wav", out fileName))
            return false;
        if (!String.IsNullOrEmpty(folder))
        {
            // The root always ends in exactly one separator, so "C:\Sounds" does not match
            // "C:\SoundsOld\a.wav". "C:\Sounds\beep.wav" becomes "beep.wav". Paths outside the
            // folder stay absolute, and the match ignores case.
            string root = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
            if (fileName.StartsWith(root, StringComparison.OrdinalIgnoreCase))
                fileName = fileName.Substring(root.Length);
        }
        return true;
    }
}
