/*
 * Copies emulator profile ini files into the [Emulator_N] sections of the front end's main ini.
 * GetEmulatorProfiles lists the profiles, and EmulatorExists or GetEmptyEmuSlot chooses a slot.
 * AddEmulator then clears that slot with DeleteEmu, copies the profile's first section into it and
 * rewrites the three path keys. ShowDefaultPathDialog fills the shared DefaultPaths array that
 * later AddEmulator calls read, so it has to run before an import for its folders to apply. Both
 * dialogs are built in code by ShowPathDialog, which writes to the caller's array only when OK is
 * pressed.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace SetupWizard
{
    /// <summary>
    /// Reads the emulator profiles and copies them into the 255 [Emulator_N] slots of the main ini
    /// file. Slots are 0-based here: slot 0 is [Emulator_1].
    /// </summary>
    public class EmuProfileManager
    {
        // The folders the import fills in (ShowDefaultPathDialog); each profile gets "<folder>\<Name>".
        private static string[] DefaultPaths = { "", "", "" };
        /// <summary>
        /// DefaultPaths, PathKeys, PathNames and AddEmulator's ask array are parallel: index 0 is
        /// the working folder, 1 the roms and 2 the snaps.
        /// </summary>
        private static string[] PathKeys = { "WorkingPath", "RomPath", "SnapPath" };
        private static string[] PathNames = { "Emulators", "Roms", "Snaps" };

        public static List<EmuProfile> GetEmulatorProfiles(bool downloadsOnly)
        {
            List<EmuProfile> list = new List<EmuProfile>();
            // Each ini file in the config folder becomes one profile, named after the file without
            // its extension.
            foreach (string file in FileIO.GetFilesWithoutExtension(Settings.Folders.EmulatorConfig, "*.ini"))
            {
                IniFile iniFile = new IniFile(Path.Combine(Settings.Folders.EmulatorConfig, file + ".ini"));
                string[] sections = iniFile.EnumerateSections();
                // Files with no sections are skipped, and only the first section of a file is
                // read.
                if (sections.Length == 0)
                    continue;
                string section = sections[0];
                EmuProfile emu = new EmuProfile();
                emu.Name = file;
                emu.System = iniFile.ReadValue(section, "System");
                emu.Category = iniFile.ReadValue(section, "Category");
                emu.Emulator = iniFile.ReadValue(section, "Emulator");
                emu.Version = iniFile.ReadValue(section, "Version");
                emu.Rating = iniFile.ReadValue(section, "Rating");
                emu.RequiredFiles = iniFile.ReadValue(section, "RequiredFiles");
                emu.Website = iniFile.ReadValue(section, "Website");
                emu.Info = iniFile.ReadValue(section, "Info");
                emu.Url = iniFile.ReadValue(section, "DownloadURL");
                // With downloadsOnly set, profiles with an empty DownloadURL are left out.
                if (!downloadsOnly || emu.Url != "")
                    list.Add(emu);
            }
            return list;
        }

        /// <summary>
        /// Copies the profile's first section into the slot. Its WorkingPath, RomPath and SnapPath
        /// become "&lt;default folder&gt;\&lt;profile&gt;" where a default folder is set; each flag shows
        /// that path in a dialog to change first.
        /// </summary>
        public static void AddEmulator(int emulator, string profileIni, bool askWorkingPath, bool askRomPath, bool askSnapPath)
        {
            IniFile profile = new IniFile(profileIni);
            IniFile iniFile = new IniFile(Settings.Files.GameExIni);
            string section = GetSection(emulator);
            string name = Path.GetFileNameWithoutExtension(profileIni);
            bool[] ask = { askWorkingPath, askRomPath, askSnapPath };

            // The slot is cleared first, so that keys from the emulator that held it before do not
            // survive when the new profile lacks them.
            DeleteEmu(emulator);
            iniFile.WriteValueArrayList(section, profile.EnumerateSectionArrayList(profile.EnumerateSections()[0]));
            string[] paths = new string[PathKeys.Length];
            for (int i = 0; i < PathKeys.Length; i++)
                paths[i] = DefaultPaths[i] != "" ? Path.Combine(DefaultPaths[i], name) : iniFile.ReadValue(section, PathKeys[i]);
            // With no flag set, no dialog opens and the paths are written at once. If a dialog is
            // cancelled, nothing is rewritten, so the section keeps the profile's own paths even
            // where defaults were set.
            if (Array.IndexOf(ask, true) < 0 || ShowPathDialog(name + " Paths", paths, ask))
            {
                for (int i = 0; i < PathKeys.Length; i++)
                    iniFile.WriteValue(section, PathKeys[i], paths[i]);
            }
        }

        /// <summary>
        /// Asks for the folders the imported emulators (offered: the download folder), their roms and
        /// snaps go in.
        /// </summary>
        public static void ShowDefaultPathDialog()
        {
            // This is assigned before the dialog opens, so the download folder stays in
            // DefaultPaths[0] even if the dialog is cancelled.
            DefaultPaths[0] = Settings.SetupWizard.EmuPath1;
            ShowPathDialog("Default Paths", DefaultPaths, new bool[] { true, true, true });
        }

        /// <summary>
        /// Shows the paths whose row is set, each with a folder browser; OK keeps the changes.
        /// </summary>
        private static bool ShowPathDialog(string title, string[] paths, bool[] rows)
        {
            using (Form form = new Form())
            {
                TextBox[] textBoxes = new TextBox[PathNames.Length];
                // Each shown row is 28 pixels high starting at 12, and hidden rows take no space.
                // With all three rows shown, y ends at 96, so OK sits at 100 and the client area
                // is 132 high.
                int y = 12;
                for (int i = 0; i < PathNames.Length; i++)
                {
                    if (!rows[i])
                        continue;
                    // Entries for hidden rows stay null, which is safe because values are read
                    // back only where rows[i] is set.
                    TextBox textBox = textBoxes[i] = new TextBox();
                    Label label = new Label();
                    Button button = new Button();
                    label.Text = PathNames[i] + " :";
                    label.TextAlign = ContentAlignment.TopRight;
                    label.SetBounds(8, y + 4, 72, 16);
                    textBox.Name = PathKeys[i];
                    textBox.Text = paths[i];
                    textBox.SetBounds(88, y + 2, 272, 20);
                    button.Text = "...";
                    button.SetBounds(364, y, 24, 24);
                    // The handler captures this iteration's textBox, so each button fills its own
                    // box. A null from SelectFolder leaves the text as it was.
                    button.Click += delegate
                    {
                        string folder = FileIO.SelectFolder(textBox.Text);
                        if (folder != null)
                            textBox.Text = folder;
                    };
                    form.Controls.AddRange(new Control[] { label, textBox, button });
                    y += 28;
                }
                Button ok = new Button();
                ok.Text = "OK";
                ok.DialogResult = DialogResult.OK;
                ok.SetBounds(316, y + 4, 72, 24);
                form.Controls.Add(ok);
                form.AcceptButton = ok;
                form.ClientSize = new Size(396, y + 36);
                form.FormBorderStyle = FormBorderStyle.FixedToolWindow;
                form.StartPosition = FormStartPosition.CenterParent;
                form.Text = title;
                // Any close other than OK, such as the window's close box, returns false and
                // leaves paths unchanged.
                if (form.ShowDialog(Global.MainForm) != DialogResult.OK)
                    return false;
                for (int i = 0; i < PathNames.Length; i++)
                {
                    if (rows[i])
                        paths[i] = textBoxes[i].Text;
                }
                return true;
            }
        }

        /// <summary>
        /// Finds the slot holding the profile's StartPageName.
        /// </summary>
        public static bool EmulatorExists(EmuProfile profile, out int emulator)
        {
            IniFile profileIni = new IniFile(Path.Combine(Settings.Folders.EmulatorConfig, profile.Name + ".ini"));
            string name = profileIni.ReadValue(profileIni.EnumerateSections()[0], "StartPageName");
            IniFile iniFile = new IniFile(Settings.Files.GameExIni);
            for (emulator = 0; emulator < 255; emulator++)
            {
                // The name comparison ignores case. An empty StartPageName matches nothing, so the
                // search ends with -1 and false. A match in [Emulator_4] returns slot 3.
                if (name != "" && string.Compare(iniFile.ReadValue(GetSection(emulator), "StartPageName"), name, true) == 0)
                    return true;
            }
            emulator = -1;
            return false;
        }

        public static void DeleteEmu(int emulator)
        {
            IniFile iniFile = new IniFile(Settings.Files.GameExIni);
            foreach (string key in iniFile.EnumerateSectionKeys(GetSection(emulator)))
            {
                iniFile.DeleteKey(GetSection(emulator), key);
            }
        }

        /// <summary>
        /// The first slot without a StartPageName, or -1 when all 255 are used.
        /// </summary>
        public static int GetEmptyEmuSlot()
        {
            IniFile iniFile = new IniFile(Settings.Files.GameExIni);
            for (int emulator = 0; emulator < 255; emulator++)
            {
                // A slot that still has other keys but no StartPageName counts as empty.
                if (iniFile.ReadValue(GetSection(emulator), "StartPageName") == "")
                    return emulator;
            }
            return -1;
        }

        private static string GetSection(int emulator)
        {
            // Converts the 0-based slot to the 1-based section name, so the last slot, 254, is
            // "Emulator_255".
            return string.Format("Emulator_{0}", emulator + 1);
        }
    }
}
