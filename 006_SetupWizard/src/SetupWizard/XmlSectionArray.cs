/*
 * Loads the wizard's pages from the definition XML and moves between them. The constructor builds
 * the Section, Setting, Option and Default tree and takes the starting wizard mode from a
 * WizardMode setting's default. ShowSection draws a page and makes it Current. Next and Back call
 * LeaveSection to save and clear the page, then show the new one. A stack of the pages left
 * through Next lets Back retrace them. Both moves clear SectionJump, so a jump chosen on one page
 * affects only the next move.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Xml;

namespace SetupWizard
{
    /// <summary>
    /// The wizard: the pages read from the definition file (Section › Setting › Option › Default,
    /// fields as attributes), the wizard mode and the pages shown so far. Next goes to the page a
    /// question or the search page set in SectionJump, else to the next page whose Mode is "All" or
    /// the wizard mode (in Custom mode also the pages ticked on the custom page).
    /// </summary>
    public class XmlSectionArray
    {
        /// <summary>
        /// Pages in file order; GetNextSection walks this order.
        /// </summary>
        public List<XmlSection> SectionArray = new List<XmlSection>();
        public WizardModes WizardMode;
        public string SectionJump;
        public List<XmlSection> CustomSections = new List<XmlSection>();
        public XmlSection Current;
        /// <summary>
        /// Pages left through Next, most recent on top.
        /// </summary>
        private Stack<XmlSection> history = new Stack<XmlSection>();

        public XmlSectionArray(string definitionFile)
        {
            XmlDocument document = new XmlDocument();
            document.Load(definitionFile);

            foreach (XmlElement s in document.DocumentElement.SelectNodes("Section"))
            {
                XmlSection section = new XmlSection(this, Attribute(s, "Name", ""), Attribute(s, "Mode", ""), Attribute(s, "Description", ""));
                foreach (XmlElement t in s.SelectNodes("Setting"))
                {
                    // Missing Default, Filter, IniSection, IniName and RegOnly attributes become
                    // null rather than "", so later code can tell an absent attribute from an
                    // empty one.
                    XmlSetting setting = new XmlSetting(Attribute(t, "Name", ""), Attribute(t, "Default", null), Attribute(t, "Type", ""), Attribute(t, "Filter", null),
                        Attribute(t, "IniSection", null), Attribute(t, "IniName", null), Attribute(t, "RegOnly", null), Attribute(t, "Description", ""));
                    foreach (XmlElement o in t.SelectNodes("Option"))
                    {
                        XmlOption option = new XmlOption(Attribute(o, "Name", ""), Attribute(o, "IniName", ""), Attribute(o, "Url", null), Attribute(o, "Jump", null), Attribute(o, "Description", ""));
                        option.Setting = setting;
                        foreach (XmlElement d in o.SelectNodes("Default"))
                        {
                            option.DefaultArray.Add(new XmlDefault(Attribute(d, "Name", ""), Attribute(d, "Value", "")));
                        }
                        setting.AddOption(option);
                    }
                    // The mode starts as the mode page shows it checked.
                    if (setting.Type.ToLower() == "wizardmode" && setting.Default != null)
                    {
                        // The parse ignores case and throws on a value that is not a WizardModes
                        // name. If several settings qualify, the last one read wins.
                        WizardMode = (WizardModes)Enum.Parse(typeof(WizardModes), setting.Default, true);
                    }
                    section.SettingArray.Add(setting);
                }
                SectionArray.Add(section);
            }
        }

        /// <summary>
        /// Returns the given fallback when the attribute is absent, and the attribute's text (even
        /// if empty) when it is present.
        /// </summary>
        private static string Attribute(XmlElement element, string name, string missing)
        {
            return element.HasAttribute(name) ? element.GetAttribute(name) : missing;
        }

        public bool CanGoBack
        {
            get { return history.Count > 0; }
        }

        /// <summary>
        /// Draws the page's name and description and then its settings below them.
        /// </summary>
        public void ShowSection(XmlSection section)
        {
            Current = section;
            // Scrolling back to the top first makes the coordinates below absolute; on a scrolled
            // panel, new controls would be placed relative to the scrolled view.
            Global.MainPanel.AutoScrollPosition = new Point(0, 0);
            Label name = Controls.AddLabel("SectionName", section.Name, "", 0, 8, 8, 456, 16, ContentAlignment.TopLeft, FontStyle.Bold);
            Label description = Controls.AddLabel("SectionDescription", section.Description, "", 1, 8, 28, 456, 16, ContentAlignment.TopLeft, FontStyle.Regular);
            Global.MainPanel.Controls.Add(name);
            Global.MainPanel.Controls.Add(description);
            // Settings start at y 48 at the earliest, or lower when the description reaches
            // further down. For example, a one-line description ending at 28 + 16 = 44 gives 48.
            section.ShowSettings(Math.Max(48, description.Bottom));
            // Must come after Current is set, because the button states call GetNextSection, which
            // counts from Current.
            Global.MainForm.EnableButtons();
        }

        public XmlSection GetNextSection()
        {
            // A jump wins over mode filtering. If no page has that name, the search falls through
            // to the normal order.
            if (!String.IsNullOrEmpty(SectionJump))
            {
                foreach (XmlSection section in SectionArray)
                {
                    if (String.Equals(section.Name, SectionJump, StringComparison.OrdinalIgnoreCase))
                    {
                        return section;
                    }
                }
            }

            // With no Current, IndexOf gives -1 and the search starts at the first page. In
            // Advanced mode, for example, a following page with Mode "Basic" is skipped, and a
            // page with Mode "All" is taken.
            for (int i = SectionArray.IndexOf(Current) + 1; i < SectionArray.Count; i++)
            {
                XmlSection section = SectionArray[i];
                if (String.Equals(section.Mode, "All", StringComparison.OrdinalIgnoreCase)
                    || String.Equals(section.Mode, WizardMode.ToString(), StringComparison.OrdinalIgnoreCase)
                    || (WizardMode == WizardModes.Custom && CustomSections.Contains(section)))
                {
                    return section;
                }
            }

            return null;
        }

        /// <summary>
        /// Saves the page and removes it, with whatever its special page left on the panel.
        /// </summary>
        public void LeaveSection()
        {
            // Saving comes before removing and disposing, so it runs while the page is still on
            // the panel.
            Current.SaveIniValues();
            Current.RemoveControls();
            Current.DisposeClass();
            // Always takes index 0 because each removal shifts the rest down. This also clears the
            // title labels and whatever controls a special page added.
            while (Global.MainPanel.Controls.Count > 0)
            {
                Control control = Global.MainPanel.Controls[0];
                Global.MainPanel.Controls.Remove(control);
                control.Dispose();
            }
        }

        public void Next()
        {
            XmlSection next = GetNextSection();
            // When no page follows, nothing happens and the current page is not saved.
            if (next != null)
            {
                LeaveSection();
                SectionJump = null;
                // Current still refers to the page being left here, because ShowSection reassigns
                // it only on the next line.
                history.Push(Current);
                ShowSection(next);
            }
        }

        public void Back()
        {
            if (history.Count > 0)
            {
                LeaveSection();
                SectionJump = null;
                // The page being left is not pushed, so only Next can go forward again.
                ShowSection(history.Pop());
            }
        }
    }
}
