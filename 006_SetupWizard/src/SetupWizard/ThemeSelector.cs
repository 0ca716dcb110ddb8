/*
 * Builds the theme page: it lists the folders under THEMES in the startup folder in a combo box,
 * preselects the theme stored under General/Theme in the ini file named by
 * Settings.Files.GameExIni, and shows the chosen theme's snap.png beside it. The choice is written
 * back only when the object is disposed, so a change is kept only if Dispose is called.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Drawing;
using System.Windows.Forms;

namespace SetupWizard
{
    public class ThemeSelector : IDisposable
    {
        private Boolean disposed;

        /// <summary>
        /// Null when the current theme has no snap.png.
        /// </summary>
        private Bitmap themeImage;

        private Label themeLabel = new Label();
        private ComboBox themeComboBox = new ComboBox();
        private PictureBox themePictureBox = new PictureBox();

        private EventHandler Control_EventHandler;

        public ThemeSelector()
        {
            Control_EventHandler = new EventHandler(Control_SelectedItemChanged);

            IniFile _Ini = new IniFile(Settings.Files.GameExIni);
            string _theme = _Ini.ReadValue("General", "Theme");

            //Theme Name
            themeLabel = Controls.AddLabel("Theme Name", "Theme Name :", "Select the theme", 2, 8, 64, 208, 16, ContentAlignment.TopRight, FontStyle.Regular);

            List<string> themes = new List<string>();
            string _selectedTheme = null;

            DirectoryInfo dir = new DirectoryInfo(Path.Combine(Application.StartupPath, @"THEMES"));
            try
            {
                foreach (System.IO.DirectoryInfo file in dir.GetDirectories("*"))
                {
                    // The CONTROLPANEL folder is left out in any letter case, so "ControlPanel" is
                    // not offered as a theme.
                    if (file.Name.ToUpper() != "CONTROLPANEL")
                    {
                        themes.Add(file.Name);
                        // Matching ignores case: a stored "blue" selects the folder "Blue", with
                        // the folder's own spelling.
                        if (file.Name.ToUpper() == _theme.ToUpper())
                        {
                            _selectedTheme = file.Name;
                        }
                    }
                }
                // Sorted after the loop, so the order does not rest on the order the file system
                // returns.
                themes.Sort();
            }
            catch { }
            themeComboBox = Controls.AddComboBox(Control_EventHandler, "Theme Name", themes.ToArray(), "Select Theme", _selectedTheme, 3, 224, 64, 216, 20);

            //ThemePictureBox
            themePictureBox = Controls.AddPictureBox(null, "Theme Snap", "Theme Snapshot", 4, 60, 112, 360, 256);
            {
                // For the text "Blue" this is <startup>\THEMES\Blue\snap.png; a theme without that
                // file shows no picture.
                string _snapFilename = Path.Combine(Path.Combine(Path.Combine(Application.StartupPath, @"THEMES"), themeComboBox.Text), @"snap.png");
                if (File.Exists(_snapFilename))
                {
                    themeImage = new Bitmap(_snapFilename);
                    themePictureBox.Image = themeImage;
                }
                Global.MainPanel.Controls.Add(themeLabel);
                Global.MainPanel.Controls.Add(themeComboBox);
                Global.MainPanel.Controls.Add(themePictureBox);
            }
        }

        private void Control_SelectedItemChanged(object sender, EventArgs e)
        {
            string _snapFilename = Path.Combine(Path.Combine(Path.Combine(Application.StartupPath, @"THEMES"), ((ComboBox)(sender)).Text), @"snap.png");
            if (File.Exists(_snapFilename))
            {
                // The previous snapshot is released before the next is loaded.
                DisposeImage();
                themeImage = new Bitmap(_snapFilename);
                // The shown image is its own bitmap, separate from themeImage; DisposeImage
                // releases both.
                themePictureBox.Image = new Bitmap(_snapFilename);
            }
            else
            {
                DisposeImage();
            }
        }

        private void SaveSettings()
        {
            IniFile _Ini = new IniFile(Settings.Files.GameExIni);
            // An empty box (no THEMES folder, or the stored theme not found there) keeps the saved theme.
            if (themeComboBox.Text != "")
                _Ini.WriteValue("General", "Theme", themeComboBox.Text);
        }

        /// <summary>
        /// Handles both cases, one shared bitmap as set by the constructor or two as set on a
        /// change, and nulls both so a second call does nothing.
        /// </summary>
        private void DisposeImage()
        {
            if (themePictureBox.Image != null)
            {
                themePictureBox.Image.Dispose();
            }
            if (themeImage != null)
            {
                themeImage.Dispose();
            }
            themePictureBox.Image = null;
            themeImage = null;
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        private void Dispose(Boolean disposing)
        {
            if (disposed == false)
            {
                if (disposing == true)
                {
                    // Saving happens here only and at most once, since disposed blocks a second
                    // run.
                    SaveSettings();
                    DisposeImage();
                }
            }
            disposed = true;
        }
    }
}
