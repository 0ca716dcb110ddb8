/*
 * Unpacks a zip archive into a folder, recreating the archive's folder structure and, on request,
 * leaving files that already exist untouched.
 */
using System.IO;
using System.IO.Compression;

namespace SetupWizard
{
    public class UnzipFile
    {
        /// <summary>
        /// Unpacks every entry of the zip into the folder, keeping the entries' sub-folders.
        /// </summary>
        public static void Unzip(string destFolder, string zipFile, bool overwrite)
        {
            using (ZipArchive zip = ZipFile.OpenRead(zipFile))
            {
                foreach (ZipArchiveEntry entry in zip.Entries)
                {
                    string path = Path.Combine(destFolder, entry.FullName);
                    // Also runs for folder-only entries, so empty folders in the archive are
                    // created too.
                    Directory.CreateDirectory(Path.GetDirectoryName(path));
                    // Folder entries have an empty Name and are not extracted. Without overwrite,
                    // existing files are skipped rather than making ExtractToFile throw.
                    if (entry.Name != "" && (overwrite || !File.Exists(path)))
                    {
                        entry.ExtractToFile(path, overwrite);
                    }
                }
            }
        }
    }
}
