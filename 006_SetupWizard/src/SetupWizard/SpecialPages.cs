/*
 * Builds the wizard's special pages. Each one adds its controls to the shared main panel in its
 * constructor and disposes them in Dispose. Thankyou and CheckKaraoke only show text; CheckKaraoke
 * adds what it finds in the [Karaoke] section of GameEx.ini. CustomSelect and SearchSelect steer
 * navigation through the XmlSectionArray they are given. The first edits its CustomSections list
 * and the second sets its SectionJump, and GetNextSection reads both when Next is pressed.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace SetupWizard
{
    /// <summary>
    /// Last page: the thank-you text (the setting's description).
    /// </summary>
    public class Thankyou : IDisposable
    {
        private Label label;

        public Thankyou(XmlSetting setting, int y)
        {
            label = Controls.AddLabel(setting.Name, setting.Description, "", 0, 8, y, 456, 16, ContentAlignment.TopLeft, FontStyle.Regular);
            Global.MainPanel.Controls.Add(label);
        }

        public void Dispose()
        {
            label.Dispose();
        }
    }

    /// <summary>
    /// Checks the karaoke settings ([Karaoke] Enabled and Path) and shows what it found.
    /// </summary>
    public class CheckKaraoke : IDisposable
    {
        private Label label;

        public CheckKaraoke(XmlSetting setting, int y)
        {
            IniFile iniFile = new IniFile(Settings.Files.GameExIni);
            string path = iniFile.ReadValue("Karaoke", "Path");
            string result;

            // The checks run in order and the first failing one decides the message, so the folder
            // is only counted when karaoke is on and the path is set and exists.
            if (!Convert.StrToBool(iniFile.ReadValue("Karaoke", "Enabled")))
            {
                result = "Karaoke is not enabled.";
            }
            else if (path == "")
            {
                result = "Karaoke is enabled, but no path to the CDG/MP3 files is set.";
            }
            else if (!Directory.Exists(path))
            {
                result = "Karaoke is enabled, but the path \"" + path + "\" does not exist.";
            }
            else
            {
                // Counts each pattern separately, so a folder holding 3 .cdg and 3 .mp3 files
                // reports "3 CDG and 3 MP3 files".
                result = string.Format("Karaoke is enabled: {0} CDG and {1} MP3 files in \"{2}\".", FileIO.GetFileCount(path, "*.cdg"), FileIO.GetFileCount(path, "*.mp3"), path);
            }

            // The status goes below the setting's description, after a blank line.
            label = Controls.AddLabel(setting.Name, setting.Description + Environment.NewLine + Environment.NewLine + result, "", 0, 8, y, 456, 16, ContentAlignment.TopLeft, FontStyle.Regular);
            Global.MainPanel.Controls.Add(label);
        }

        public void Dispose()
        {
            label.Dispose();
        }
    }

    /// <summary>
    /// Custom mode: the pages after this one are listed, and the ticked ones are visited.
    /// </summary>
    public class CustomSelect : IDisposable
    {
        /// <summary>
        /// Owns CustomSections, which this page edits directly.
        /// </summary>
        private XmlSectionArray parent;
        /// <summary>
        /// Runs parallel to the list's items, so item i of the list is sections[i].
        /// </summary>
        private List<XmlSection> sections = new List<XmlSection>();
        private CheckedListBox list = new CheckedListBox();

        public CustomSelect(XmlSectionArray parent)
        {
            this.parent = parent;
            list.Location = new Point(8, 64);
            list.Size = new Size(456, 304);
            list.CheckOnClick = true;
            // Only pages after the one now shown are offered, because Next never goes back to
            // earlier ones. Pages whose Mode is All, Custom or Search are left out: All pages are
            // visited anyway, and the other two are this page and the search page.
            for (int i = parent.SectionArray.IndexOf(parent.Current) + 1; i < parent.SectionArray.Count; i++)
            {
                XmlSection section = parent.SectionArray[i];
                if (section.Mode != "All" && section.Mode != "Custom" && section.Mode != "Search")
                {
                    sections.Add(section);
                    // A page starts ticked if it was chosen before, so coming back to this page
                    // keeps earlier choices.
                    list.Items.Add(section.Name, parent.CustomSections.Contains(section));
                }
            }
            list.ItemCheck += new ItemCheckEventHandler(list_ItemCheck);
            Global.MainPanel.Controls.Add(list);
        }

        private void list_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            // ItemCheck fires before the box changes, so NewValue is the state to apply. Removing
            // first and then re-adding only when checked keeps each page in the list at most once.
            parent.CustomSections.Remove(sections[e.Index]);
            if (e.NewValue == CheckState.Checked)
            {
                parent.CustomSections.Add(sections[e.Index]);
            }
        }

        public void Dispose()
        {
            list.Dispose();
        }
    }

    /// <summary>
    /// Search mode: finds the settings whose name or description holds a word; the page of the one
    /// chosen is shown next.
    /// </summary>
    public class SearchSelect : IDisposable
    {
        private XmlSectionArray parent;
        private List<XmlSection> found = new List<XmlSection>();
        private TextBox searchText;
        private Button searchButton;
        private ListBox results = new ListBox();

        public SearchSelect(XmlSectionArray parent)
        {
            this.parent = parent;
            // The results list below is laid out to start just under the text box and button.
            searchText = Controls.AddTextBox(null, "SearchText", "", "Word to search for", 0, 8, 64, 376, 20, false);
            searchButton = Controls.AddButton(new EventHandler(searchButton_Click), "SearchButton", "Search", "Search the settings", 1, 392, 62, 72, 24);
            results.Location = new Point(8, 96);
            results.Size = new Size(456, 272);
            results.SelectedIndexChanged += new EventHandler(results_SelectedIndexChanged);
            Global.MainPanel.Controls.Add(searchText);
            Global.MainPanel.Controls.Add(searchButton);
            Global.MainPanel.Controls.Add(results);
        }

        private void searchButton_Click(object sender, EventArgs e)
        {
            // Matching ignores case, because both the word and the fields are lower-cased.
            string word = searchText.Text.Trim().ToLower();
            results.Items.Clear();
            found.Clear();
            // Clearing the jump at the start of each search means that if nothing is picked
            // afterwards, Next goes on in the normal page order.
            parent.SectionJump = null;
            // An empty or blank word only clears the results.
            if (word == "")
            {
                return;
            }
            foreach (XmlSection section in parent.SectionArray)
            {
                foreach (XmlSetting setting in section.SettingArray)
                {
                    if (setting.Name.ToLower().Contains(word) || setting.Description.ToLower().Contains(word))
                    {
                        // One entry per matching setting, so a page appears once for each of its
                        // settings that match. found and results.Items stay index-aligned.
                        found.Add(section);
                        results.Items.Add(section.Name + ": " + setting.Name);
                    }
                }
            }
        }

        private void results_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (results.SelectedIndex != -1)
            {
                // The jump stores the page's name, and GetNextSection takes the first page with
                // that name, ignoring case.
                parent.SectionJump = found[results.SelectedIndex].Name;
            }
        }

        public void Dispose()
        {
            searchText.Dispose();
            searchButton.Dispose();
            results.Dispose();
        }
    }
}
