/*
 * Builds one wizard page from its list of XmlSetting entries and keeps that page in step with the
 * GameEx and custom-input ini files. ShowSettings loads each setting's ini value and renumbers
 * numbered keys for the active slot. It then draws labelled rows into ControlArray, moving a y
 * position down the page, and adds them all to the main panel at once. Event handlers find the
 * setting or option from the sender's Name, record edits in IniValue and steer the owning
 * XmlSectionArray through SectionJump and WizardMode. Slot selectors save the slot being left,
 * renumber every key through FixSectionNames and reload the controls. SaveIniValues writes back
 * changed values only, and RemoveControls and DisposeClass tear the page down.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.IO;
using System.Diagnostics;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Text;
using System.Net;
using Microsoft.DirectX.DirectInput;

namespace SetupWizard
{
    /// <summary>
    /// Holds the settings of one wizard section, the controls drawn for them and the page helpers
    /// that some setting types create. An instance is drawn with ShowSettings and released with
    /// RemoveControls and DisposeClass.
    /// </summary>
    public class XmlSection
    {
        /// <summary>
        /// FixSectionNames matches this name, with brackets removed and lower-cased, to choose
        /// which slot counter is appended to ini keys. Renaming a section therefore changes which
        /// ini entries its settings read and write.
        /// </summary>
        private string _name;
        private string _mode;
        private string _description;

        /// <summary>
        /// The owning section list. SetJumpDefault, Question_CheckedChanged and
        /// WizardMode_CheckedChanged set its SectionJump and WizardMode, and the custom, search and
        /// verify pages are built with it.
        /// </summary>
        private XmlSectionArray _parent;

        /// <summary>
        /// Both images are loaded from the assembly resources at the start of ShowSettings, so
        /// DrawHelp only has an image to show after that has run.
        /// </summary>
        private Image helpImage;
        private Image lockImage;

        /// <summary>
        /// One flag per slot selector, all false at first. While false, selecting a slot only loads
        /// its values. Once true, each later change of the selector first writes the edits of the
        /// slot being left.
        /// </summary>
        private bool EmulatorLoaded;
        private bool DaphneLoaded;
        private bool HTMLAppsLoaded;
        private bool ExternalAppsLoaded;
        private bool RadioStationsLoaded;
        private bool NewsFeedsLoaded;

        /// <summary>
        /// Page helpers created by particular setting types in ShowSettings. They are not put in
        /// ControlArray and are released only by DisposeClass.
        /// </summary>
        private EmulatorSelection EmuSelection;
        private FileDownloader EmuDownload;
        private FileDownloader ThemeDownload;
        private ThemeSelector ThemeSelect;
        private Thankyou thankYou;
        private CheckKaraoke checkKaraoke;
        private CustomSelect customSelect;
        private SearchSelect searchSelect;
        private VerifySetup verifySetup;

        /// <summary>
        /// Every control drawn for this page, in creation order. Name lookups return the first
        /// match, so the order of adds matters. RemoveControls disposes and empties the list.
        /// </summary>
        private List<Control> ControlArray = new List<Control>();
        /// <summary>
        /// Set together by OnDownloadComplete and read by OnUpdateImportProfiles. The two are
        /// indexed in parallel: CheckList[i] says whether EmuProfileList[i] is to be imported.
        /// </summary>
        private List<EmuProfile> EmuProfileList;
        private bool[] CheckList;

        /// <summary>
        /// Settings in page order. ShowSettings draws them in this order, with the y position
        /// growing after each one, and every load and save loop walks the same list.
        /// </summary>
        public List<XmlSetting> SettingArray = new List<XmlSetting>();

        /// <summary>
        /// Static, so all instances share it. It holds the combo box whose config was last opened
        /// in the external editor, so the refresh after the editor exits updates that box.
        /// </summary>
        private static ComboBox configComboBox;

        /// <summary>
        /// Only stores the values given. Nothing is read from disk or drawn until ShowSettings is
        /// called.
        /// </summary>
        public XmlSection(XmlSectionArray Parent, string Name, string Mode, string Description)
        {
            _parent = Parent;
            _name = Name;
            _mode = Mode;
            _description = Description;
        }

        /// <summary>
        /// Draws the page from the given top. LoadIniValues runs before any control is built, so
        /// each setting carries the current ini content when its row is created.
        /// </summary>
        public void ShowSettings(int top)
        {
            // The help and lock icons come from the SetupWizard.SetupWizard resource set embedded
            // in this assembly, under the names help and regonly.
            System.Resources.ResourceManager rm = new System.Resources.ResourceManager("SetupWizard.SetupWizard", this.GetType().Assembly);
            helpImage = (Image)rm.GetObject("help");
            lockImage = (Image)rm.GetObject("regonly");

            // "y" carries the running vertical position in pixels and "tab" the tab order. The
            // first row starts 16 pixels below the given top.
            int y = top + 16;
            int tab = 0;

            // load ini defaults
            LoadIniValues();

            // add controls to array
            foreach (XmlSetting setting in SettingArray)
            {
                // Each setting's ini address is renumbered for the slot currently chosen in Global
                // before it is drawn. For example, in the emulator setup section, section
                // Emulator_3 with Global.EmulatorIndex 0 becomes Emulator_1.
                FixSectionNames(setting);

                // The type is lower-cased, so XML type names match in any casing. A type not
                // listed here draws nothing, but its setting is still read by LoadIniValues and
                // written by the save methods.
                switch (setting.Type.ToLower())
                {
                    case "label":
                        DrawLabel(setting, ref tab, ref y);
                        break;
                    case "file":
                        DrawFolder(new EventHandler(TextBox_TextChanged), new EventHandler(File_Click), setting, ref tab, ref y);
                        break;
                    case "filepath":
                        DrawFolder(new EventHandler(TextBox_TextChanged), new EventHandler(FilePath_Click), setting, ref tab, ref y);
                        break;
                    case "folder":
                        DrawFolder(new EventHandler(TextBox_TextChanged), new EventHandler(Folder_Click), setting, ref tab, ref y);
                        break;
                    case "multifolder":
                        DrawFolder(new EventHandler(TextBox_TextChanged), new EventHandler(MultiFolder_Click), setting, ref tab, ref y);
                        break;
                    case "textbox":
                        DrawTextBox(new EventHandler(TextBox_TextChanged), setting, ref tab, ref y);
                        break;
                    case "dikey":
                        {
                            string dikey = "";
                            // A numeric ini value is treated as a code and turned into text by
                            // KeyCodes.DIKToString. Anything else, including an empty value, falls
                            // back to showing Default as it stands.
                            if (IsInteger(setting.IniValue))
                            {
                                dikey = KeyCodes.DIKToString(System.Convert.ToInt32(setting.IniValue));
                            }
                            else
                            {
                                dikey = setting.Default;
                            }

                            DrawKeyboard(new EventHandler(DIKey_Click), setting, dikey, ref tab, ref y);
                        }
                        break;
                    case "vkkey":
                        {
                            string vkkey = "";
                            // Same pattern using KeyCodes.KeyToString. The text box shows only the
                            // readable name, while IniValue keeps the number.
                            if (IsInteger(setting.IniValue))
                            {
                                vkkey = KeyCodes.KeyToString(System.Convert.ToInt32(setting.IniValue));
                            }
                            else
                            {
                                vkkey = setting.Default;
                            }

                            DrawKeyboard(new EventHandler(VKKey_Click), setting, vkkey, ref tab, ref y);
                        }
                        break;
                    case "joybutton":
                        // The stored number is shown through GetJoyString, so 202 appears as Up
                        // and 7 as Button 7.
                        DrawKeyboard(new EventHandler(JoyButton_Click), setting, GetJoyString(System.Convert.ToInt32(setting.IniValue)), ref tab, ref y);
                        break;
                    case "combobox":
                        // The items are the options' display names. GetComboBoxSelect picks the
                        // name whose ini value matches the current one, or none.
                        DrawComboBox(new EventHandler(ComboBox_SelectedIndexChanged), setting, GetOptionArray(setting.OptionArray), GetComboBoxSelect(setting), ref tab, ref y);
                        break;
                    case "radiobutton":
                        DrawRadioButton(new EventHandler(RadioButton_CheckedChanged), setting, ref tab, ref y);
                        break;
                    case "links":
                        DrawLinks(new EventHandler(Link_Click), setting, ref tab, ref y);
                        break;
                    case "mamefolder":
                        DrawFolder(new EventHandler(MameFolder_TextChanged), new EventHandler(Folder_Click), setting, ref tab, ref y);
                        break;
                    case "wizardmode":
                        DrawRadioButton(new EventHandler(WizardMode_CheckedChanged), setting, ref tab, ref y);
                        break;
                    case "question":
                        // The jump for the default answer is set before the buttons are drawn, so
                        // the wizard has a next section even if the user never clicks an option.
                        SetJumpDefault(setting);
                        DrawRadioButton(new EventHandler(Question_CheckedChanged), setting, ref tab, ref y);
                        break;
                    case "themedownload":
                        {
                            string[] urlArray;
                            // Each option becomes one downloader row, and its URL is kept at the
                            // same index in urlArray. Downloads are directed to the themes folder.
                            string[][] list = GetOptionDownloadArray(setting, out urlArray);
                            ThemeDownload = new FileDownloader(new string[] { "Select", "Name", "Author" }, list, urlArray, null, Settings.Folders.Themes);
                        }
                        break;
                    case "themeselector":
                        ThemeSelect = new ThemeSelector();
                        break;
                    case "karaokecheck":
                        // The helper receives the current y, but y is not moved on afterwards, so
                        // any later row in this section starts at the same position.
                        checkKaraoke = new CheckKaraoke(setting, y);
                        break;
                    case "emulatordownload":
                        {
                            // Default is replaced by the emulator path saved in the wizard
                            // settings, and that path is handed to the downloader.
                            // OnDownloadFolder stores a newly chosen folder, and
                            // OnDownloadComplete offers to import profiles.
                            setting.Default = GetDefaultEmuPath();
                            List<EmuProfile> downloads = EmuProfileManager.GetEmulatorProfiles(true);
                            EmuDownload = new FileDownloader(downloads, setting.Default);
                            EmuDownload.OnDownloadFolder += new FileDownloader.DownloadFolderDelegate(OnDownloadFolder);
                            EmuDownload.OnDownloadComplete += new FileDownloader.DownloadCompleteDelegate(OnDownloadComplete);
                        }
                        break;
                    case "emulatorselection":
                        EmuSelection = new EmulatorSelection();
                        break;
                    case "emulatorsetup":
                        // The slot selector starts with no selection (-1), and its items list all
                        // 255 emulator slots.
                        DrawComboBox(new EventHandler(EmulatorSetup_SelectedIndexChanged), setting, GetEmulators(), -1, ref tab, ref y);
                        break;
                    case "showemulator":
                        ((ComboBox)GetControlByType("EmulatorSetup")).SelectedIndex = Global.EmulatorIndex;
                        break;
                    case "daphnesetup":
                        DrawComboBox(new EventHandler(DaphneSetup_SelectedIndexChanged), setting, GetDaphneGames(), -1, ref tab, ref y);
                        break;
                    case "showdaphne":
                        ((ComboBox)GetControlByType("DaphneSetup")).SelectedIndex = Global.DaphneIndex;
                        break;
                    case "htmlappssetup":
                        DrawComboBox(new EventHandler(HTMLAppsSetup_SelectedIndexChanged), setting, GetHTMLApps(), -1, ref tab, ref y);
                        break;
                    case "showhtmlapps":
                        ((ComboBox)GetControlByType("HTMLAppsSetup")).SelectedIndex = Global.HTMLAppsIndex;
                        break;
                    case "externalappssetup":
                        DrawComboBox(new EventHandler(ExternalAppsSetup_SelectedIndexChanged), setting, GetExternalApps(), -1, ref tab, ref y);
                        break;
                    case "showexternalapps":
                        ((ComboBox)GetControlByType("ExternalAppsSetup")).SelectedIndex = Global.ExternalAppsIndex;
                        break;
                    case "radiostationssetup":
                        DrawComboBox(new EventHandler(RadioStationsSetup_SelectedIndexChanged), setting, GetRadioStations(), -1, ref tab, ref y);
                        break;
                    case "showradiostations":
                        ((ComboBox)GetControlByType("RadioStationsSetup")).SelectedIndex = Global.RadioStationsIndex;
                        break;
                    case "newsfeedssetup":
                        DrawComboBox(new EventHandler(NewsFeedsSetup_SelectedIndexChanged), setting, GetNewsFeeds(), -1, ref tab, ref y);
                        break;
                    case "shownewsfeeds":
                        ((ComboBox)GetControlByType("NewsFeedsSetup")).SelectedIndex = Global.NewsFeedsIndex;
                        break;
                    case "dvdcodec":
                        // The codec is stored as a position in the decoder list, so the ini number
                        // is used directly as the selected index. GetComboBoxIndex gives -1 for an
                        // empty or non-numeric value.
                        DrawComboBox(new EventHandler(DVDCodec_SelectedIndexChanged), setting, GetDVDCodecs(), GetComboBoxIndex(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "joy":
                        // An empty ini value comes back as null and is shown as the all-devices
                        // entry. Joy_SelectedIndexChanged turns that entry back into an empty
                        // value, so the two directions match.
                        string value = GetComboBoxValue(setting.IniSection, setting.IniName);
                        if (value == null)
                        {
                            value = "-all attached devices-";
                        }
                        DrawComboBox(new EventHandler(Joy_SelectedIndexChanged), setting, GetJoysticks(), value, ref tab, ref y);
                        break;
                    case "database":
                        // These lists store the chosen text itself, so the current ini text is
                        // passed as the item to select.
                        DrawComboBox(new EventHandler(EmuConfig_SelectedIndexChanged), setting, GetDatabases(), GetComboBoxValue(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "customback":
                        DrawComboBox(new EventHandler(EmuConfig_SelectedIndexChanged), setting, GetCustomBack(), GetComboBoxValue(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "logos":
                        DrawComboBox(new EventHandler(EmuConfig_SelectedIndexChanged), setting, GetLogos(), GetComboBoxValue(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "ip":
                        DrawComboBox(new EventHandler(IPAddress_SelectedIndexChanged), setting, GetIPAddress(), GetComboBoxValue(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "emuconfig":
                        // A value list like the ones above, plus a button that opens the selected
                        // config file in the advanced config editor.
                        DrawComboBoxButton(new EventHandler(EmuConfig_SelectedIndexChanged), new EventHandler(EditConfig_Click), setting, GetEmuConfig(), GetComboBoxValue(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "font":
                        DrawComboBox(new EventHandler(EmuConfig_SelectedIndexChanged), setting, GetFonts(), GetComboBoxValue(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "255":
                        // Offers an empty entry followed by the numbers 0 to 255.
                        DrawComboBox(new EventHandler(EmuConfig_SelectedIndexChanged), setting, Get255(), GetComboBoxValue(setting.IniSection, setting.IniName), ref tab, ref y);
                        break;
                    case "thankyou":
                        thankYou = new Thankyou(setting, y);
                        break;
                    case "customselect":
                        // These pages are built from the owning section list rather than from the
                        // setting.
                        customSelect = new CustomSelect(_parent);
                        break;
                    case "searchselect":
                        searchSelect = new SearchSelect(_parent);
                        break;
                    case "verifysetup":
                        verifySetup = new VerifySetup(_parent);
                        break;
                }
            }

            // show controls
            ShowControls();
        }

        // check if input value is integer
        public static bool IsInteger(string str)
        {
            // Surrounding white space is ignored and one leading sign is allowed. So " 42 ", "+7"
            // and "-3" pass, while "4.2", "1e3" and an empty string fail. A long digit string such
            // as 99999999999 also passes, even though it lies outside the Int32 range.
            str = str.Trim();
            return Regex.IsMatch(str, "^[\\+\\-]?\\d+$");
        }

        /// <summary>
        /// Adding every control between SuspendLayout and ResumeLayout lets the panel lay out once
        /// instead of after each Add. Controls are added in ControlArray order, which is their
        /// creation order.
        /// </summary>
        private void ShowControls()
        {
            Global.MainPanel.SuspendLayout();
            foreach (Control control in ControlArray)
            {
                Global.MainPanel.Controls.Add(control);
            }
            Global.MainPanel.ResumeLayout();
        }

        /// <summary>
        /// Writes the XML defaults, not the user's edits, for every setting that has an ini
        /// section. A default equal to an option's display name (ignoring case) is written as that
        /// option's IniName, and the last matching option wins. Otherwise Default is written
        /// unchanged. Keyboard and joystick sections go to the custom input ini, all others to the
        /// GameEx ini.
        /// </summary>
        public void SaveIniDefaults()
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            IniFile iniCustomInput = new IniFile(Settings.Files.CustomInputIni);
            string optionValue = null;

            foreach (XmlSetting setting in SettingArray)
            {
                optionValue = setting.Default;

                foreach (XmlOption option in setting.OptionArray)
                {
                    if ((setting.Default != null) && setting.Default.ToLower() == option.Name.ToLower())
                    {
                        optionValue = option.IniName;
                    }
                }

                if (setting.IniSection != null)
                {
                    if (setting.IniSection.ToLower() == "keyboard" || setting.IniSection.ToLower() == "joystick")
                    {
                        iniCustomInput.WriteValue(setting.IniSection, setting.IniName, optionValue);
                    }
                    else
                    {
                        iniGameEx.WriteValue(setting.IniSection, setting.IniName, optionValue);
                    }
                }
            }
        }

        /// <summary>
        /// Puts each setting's current ini text into IniDefault, using the same keyboard/joystick
        /// split as the save methods. Settings without a section take their XML Default instead, so
        /// every setting has IniDefault set after this runs.
        /// </summary>
        public void LoadIniValues()
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            IniFile iniCustomInput = new IniFile(Settings.Files.CustomInputIni);

            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.IniSection != null)
                {
                    if (setting.IniSection.ToLower() == "keyboard" || setting.IniSection.ToLower() == "joystick")
                    {
                        setting.IniDefault = iniCustomInput.ReadValue(setting.IniSection, setting.IniName);
                    }
                    else
                    {
                        setting.IniDefault = iniGameEx.ReadValue(setting.IniSection, setting.IniName);
                    }
                }
                else
                {
                    setting.IniDefault = setting.Default;
                }
            }
        }

        /// <summary>
        /// Writes back only the settings whose IniValueChanged reports a change, so untouched keys
        /// keep their existing text. Settings without a section are never written.
        /// </summary>
        public void SaveIniValues()
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            IniFile iniCustomInput = new IniFile(Settings.Files.CustomInputIni);

            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.IniSection != null)
                {
                    if (setting.IniSection.ToLower() == "keyboard" || setting.IniSection.ToLower() == "joystick")
                    {
                        if (setting.IniValueChanged())
                        {
                            iniCustomInput.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                        }
                    }
                    else
                    {
                        if (setting.IniValueChanged())
                        {
                            iniGameEx.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Points the owning list's jump at the option whose name equals Default, ignoring case.
        /// The last match wins, and with no match the previous jump is kept.
        /// </summary>
        private void SetJumpDefault(XmlSetting setting)
        {
            foreach (XmlOption option in setting.OptionArray)
            {
                if ((setting.Default != null) && setting.Default.ToLower() == option.Name.ToLower())
                {
                    _parent.SectionJump = option.Jump;
                }
            }
        }

        /// <summary>
        /// Each row ends with a 24 by 24 icon at x 436, raised 2 pixels to line up with the
        /// 20-pixel input. Settings marked RegOnly show the lock image when CheckReg reports no
        /// registration, and the click handler is the same either way. tab advances here but top
        /// does not, so callers move to the next row themselves.
        /// </summary>
        private void DrawHelp(XmlSetting setting, ref int tab, ref int top)
        {
            if (!CheckReg.IsRegistered() && setting.RegOnly)
            {
                ControlArray.Add(Controls.AddPictureBox(new EventHandler(Help_Click), lockImage, setting.Name, setting.Description, tab++, 436, top - 2, 24, 24));
            }
            else
            {
                ControlArray.Add(Controls.AddPictureBox(new EventHandler(Help_Click), helpImage, setting.Name, setting.Description, tab++, 436, top - 2, 24, 24));
            }
        }

        /// <summary>
        /// The label spans the page from x 8. y moves by the label's actual height plus 8, which is
        /// 24 while the label keeps its 16-pixel height.
        /// </summary>
        private void DrawLabel(XmlSetting setting, ref int tab, ref int top)
        {
            Label lblTitle = Controls.AddLabel(setting.Name, setting.Description, "", tab++, 8, top + 2, 456, 16, ContentAlignment.TopLeft, FontStyle.Regular);
            ControlArray.Add(lblTitle);
            top += lblTitle.Height + 8;
        }

        /// <summary>
        /// Browse row: a right-aligned caption ending at x 216, a 188-wide text box from x 224
        /// showing IniValue, and a 20-wide button at x 413 right after it. Edits go to evnt_tb and
        /// clicks to evnt_but, and the row takes 24 pixels.
        /// </summary>
        private void DrawFolder(EventHandler evnt_tb, EventHandler evnt_but, XmlSetting setting, ref int tab, ref int top)
        {
            ControlArray.Add(Controls.AddLabel(setting.Name, setting.Name + ":", setting.Description, tab++, 8, top + 2, 208, 16, ContentAlignment.TopRight, FontStyle.Regular));
            ControlArray.Add(Controls.AddTextBox(evnt_tb, setting.Name, setting.IniValue, setting.Description, tab++, 224, top, 188, 20, false));
            ControlArray.Add(Controls.AddButton(evnt_but, setting.Name, "...", setting.Description, tab++, 413, top - 2, 20, 24));
            DrawHelp(setting, ref tab, ref top);
            top += 24;
        }

        /// <summary>
        /// Like DrawFolder without the button, so the text box widens to 208 and ends at 432, just
        /// before the help icon at 436.
        /// </summary>
        private void DrawTextBox(EventHandler evnt, XmlSetting setting, ref int tab, ref int top)
        {
            ControlArray.Add(Controls.AddLabel(setting.Name, setting.Name + ":", setting.Description, tab++, 8, top + 2, 208, 16, ContentAlignment.TopRight, FontStyle.Regular));
            ControlArray.Add(Controls.AddTextBox(evnt, setting.Name, setting.IniValue, setting.Description, tab++, 224, top, 208, 20, false));
            DrawHelp(setting, ref tab, ref top);
            top += 24;
        }

        /// <summary>
        /// The text box gets no change handler and shows the key or button name rather than the
        /// stored code. The button's handler writes the new code to IniValue and sets this text
        /// itself.
        /// </summary>
        private void DrawKeyboard(EventHandler evnt, XmlSetting setting, string text, ref int tab, ref int top)
        {
            ControlArray.Add(Controls.AddLabel(setting.Name, setting.Name + ":", setting.Description, tab++, 8, top + 2, 208, 16, ContentAlignment.TopRight, FontStyle.Regular));
            ControlArray.Add(Controls.AddTextBox(null, setting.Name, text, setting.Description, tab++, 224, top, 188, 20, true));
            ControlArray.Add(Controls.AddButton(evnt, setting.Name, "...", setting.Description, tab++, 413, top - 2, 20, 24));
            DrawHelp(setting, ref tab, ref top);
            top += 24;
        }

        /// <summary>
        /// Returns the display name to select. Ini-backed settings match an option's IniName
        /// against IniValue, and settings without a section match an option's Name against Default.
        /// Both ignore case, the last match wins, and null is returned when nothing matches.
        /// </summary>
        private string GetComboBoxSelect(XmlSetting setting)
        {
            string select = null;

            foreach (XmlOption option in setting.OptionArray)
            {
                if (setting.IniSection != null)
                {
                    if (option.IniName.ToLower() == setting.IniValue.ToLower())
                    {
                        select = option.Name;
                    }
                }
                else
                {
                    if (setting.Default != null && setting.Default.ToLower() == option.Name.ToLower())
                    {
                        select = option.Name;
                    }
                }
            }

            return select;
        }

        /// <summary>
        /// The combo box is 188 wide to leave room for the button at x 413, as in DrawFolder.
        /// </summary>
        private void DrawComboBoxButton(EventHandler evnt_cb, EventHandler evnt_but, XmlSetting setting, string[] list, string select, ref int tab, ref int top)
        {
            ControlArray.Add(Controls.AddLabel(setting.Name, setting.Name + ":", setting.Description, tab++, 8, top + 2, 208, 16, ContentAlignment.TopRight, FontStyle.Regular));
            ControlArray.Add(Controls.AddComboBox(evnt_cb, setting.Name, list, setting.Description, select, tab++, 224, top, 188, 20));
            ControlArray.Add(Controls.AddButton(evnt_but, setting.Name, "...", setting.Description, tab++, 413, top - 2, 20, 24));
            DrawHelp(setting, ref tab, ref top);
            top += 24;
        }

        /// <summary>
        /// The two overloads differ only in how the selection is passed: as item text here, as an
        /// index in the next one.
        /// </summary>
        private void DrawComboBox(EventHandler evnt, XmlSetting setting, string[] list, string select, ref int tab, ref int top)
        {
            ControlArray.Add(Controls.AddLabel("", setting.Name + ":", setting.Description, tab++, 8, top + 2, 208, 16, ContentAlignment.TopRight, FontStyle.Regular));
            ControlArray.Add(Controls.AddComboBox(evnt, setting.Name, list, setting.Description, select, tab++, 224, top, 208, 20));
            DrawHelp(setting, ref tab, ref top);
            top += 24;
        }

        private void DrawComboBox(EventHandler evnt, XmlSetting setting, string[] list, int select, ref int tab, ref int top)
        {
            ControlArray.Add(Controls.AddLabel("", setting.Name + ":", setting.Description, tab++, 8, top + 2, 208, 16, ContentAlignment.TopRight, FontStyle.Regular));
            ControlArray.Add(Controls.AddComboBox(evnt, setting.Name, list, setting.Description, select, tab++, 224, top, 208, 20));
            DrawHelp(setting, ref tab, ref top);
            top += 24;
        }

        /// <summary>
        /// The question text sits at x 64 with 32 pixels below it, each option takes 20 pixels, and
        /// 24 more follow the group, so three options use 32 + 60 + 24 = 116 pixels. An option
        /// starts checked when its IniName equals IniValue for ini-backed settings, or its Name
        /// equals Default otherwise, ignoring case. The handlers look the option up again by the
        /// button's Name.
        /// </summary>
        private void DrawRadioButton(EventHandler evnt, XmlSetting setting, ref int tab, ref int top)
        {
            bool check;

            ControlArray.Add(Controls.AddLabel(setting.Name, setting.Description, setting.Description, tab++, 64, top + 2, 400, 16, ContentAlignment.TopLeft, FontStyle.Regular));
            top += 32;
            foreach (XmlOption option in setting.OptionArray)
            {
                check = false;
                if (setting.IniSection != null)
                {
                    if (option.IniName.ToLower() == setting.IniValue.ToLower())
                    {
                        check = true;
                    }
                }
                else
                {
                    if (setting.Default.ToLower() == option.Name.ToLower())
                    {
                        check = true;
                    }
                }

                ControlArray.Add(Controls.AddRadioButton(evnt, option.Name, option.Name, tab++, 64, top, 400, 20, check));

                top += 20;
            }
            top += 24;
        }

        /// <summary>
        /// The group starts 20 pixels lower to set it apart. A bold heading is followed by one link
        /// control per option carrying its URL, 20 pixels apart, and no help icon is drawn.
        /// </summary>
        private void DrawLinks(EventHandler evnt, XmlSetting setting, ref int tab, ref int top)
        {
            top += 20;
            ControlArray.Add(Controls.AddLabel(setting.Name, setting.Description, setting.Description, tab++, 8, top + 2, 432, 16, ContentAlignment.TopLeft, FontStyle.Bold));
            top += 24;

            foreach (XmlOption option in setting.OptionArray)
            {
                ControlArray.Add(Controls.AddLink(evnt, option.Name, option.Url, option.Url, tab++, 8, top, 432, 20, ContentAlignment.TopLeft));
                top += 20;
            }
        }

        /// <summary>
        /// The clicked control's Name leads back to the setting. An empty description shows
        /// nothing; otherwise the text is wrapped by WordWrap.Wrap with a width of 100 and shown in
        /// an information box.
        /// </summary>
        private void Help_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);
            if (setting.Description != "")
            {
                MessageBox.Show(Global.MainForm, WordWrap.Wrap(setting.Description, 100), "Help Text", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        /// <summary>
        /// Opens AdvancedEmulatorConfig\&lt;name&gt;.ini, where name is the text of the row's combo
        /// box, in the external editor. The path is quoted so spaces survive as one argument. The
        /// process is not waited for, and its Exited event triggers the list refresh.
        /// </summary>
        private void EditConfig_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            configComboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
            string configName = configComboBox.Text;

            string configFile = System.IO.Path.Combine(Settings.Folders.AdvancedEmulatorConfig, configName + ".ini");

            Process process = new Process();
            process.StartInfo.FileName = Settings.Files.AdvancedConfigEditorExe;
            process.StartInfo.Arguments = string.Format("\"{0}\"", configFile);
            // Without EnableRaisingEvents set to true, Exited is never raised.
            process.EnableRaisingEvents = true;
            process.Exited += new EventHandler(AdvancedConfigEditor_Exited);
            process.Start();
        }

        /// <summary>
        /// Matches UpdateEmuConfigComboBox so that method can be passed to BeginInvoke.
        /// </summary>
        private delegate void UpdateEmuConfigComboBoxDelegate();

        /// <summary>
        /// Reloads the config names and restores the earlier text, so the selection survives the
        /// Clear. Until an editor has been opened, configComboBox is null and nothing happens.
        /// </summary>
        private void UpdateEmuConfigComboBox()
        {
            if (configComboBox != null)
            {
                string text = configComboBox.Text;
                configComboBox.Items.Clear();
                configComboBox.Items.AddRange(GetEmuConfig());
                configComboBox.Text = text;
            }
        }

        /// <summary>
        /// With no SynchronizingObject set, Exited runs on a worker thread. So the process is
        /// disposed here, and the combo box refresh is posted to the UI thread through BeginInvoke
        /// instead of touching the control directly.
        /// </summary>
        private void AdvancedConfigEditor_Exited(object sender, EventArgs e)
        {
            ((Process)sender).Dispose();
            UpdateEmuConfigComboBoxDelegate d = new UpdateEmuConfigComboBoxDelegate(UpdateEmuConfigComboBox);
            Global.MainForm.BeginInvoke(d);
        }

        /// <summary>
        /// Only the file name of the chosen file is kept, so the ini holds a bare name. A null
        /// result leaves the text unchanged.
        /// </summary>
        private void File_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            string file = FileIO.SelectFile("", setting.Filter);
            if (file != null)
            {
                ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = System.IO.Path.GetFileName(file);
            }
        }

        /// <summary>
        /// The dialog starts in the folder of the current text when FileIO.IsValidPath accepts it.
        /// A file directly inside the application folder is stored as a bare name, anything else as
        /// a full path. The folder test is an exact, case-sensitive string comparison, so a
        /// different case or a trailing separator counts as another folder.
        /// </summary>
        private void FilePath_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);
            string defaultPath = ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text;
            string initPath = "";
            if (FileIO.IsValidPath(defaultPath))
            {
                initPath = System.IO.Path.GetDirectoryName(defaultPath);
            }
            
            string file = FileIO.SelectFile(initPath, setting.Filter);
            if (file != null)
            {
                if (System.IO.Path.GetDirectoryName(file) == Settings.Folders.App)
                {
                    ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = System.IO.Path.GetFileName(file);
                }
                else
                { 
                    ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = file; 
                }
            }
        }

        /// <summary>
        /// Appends the chosen folder to a semicolon-separated list. With C:\Roms present and
        /// D:\More picked, the text becomes C:\Roms;D:\More. The whole current text is offered as
        /// the start folder.
        /// </summary>
        private void MultiFolder_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            string folder = FileIO.SelectFolder(((TextBox)GetControl(setting.Name, typeof(TextBox))).Text);
            if (folder != null)
            {
                TextBox textbox = (TextBox)GetControl(setting.Name, typeof(TextBox));
                if (textbox.Text.Length > 0)
                {
                    textbox.Text = textbox.Text + ";" + folder;
                }
                else
                {
                    textbox.Text = folder;
                }
            }
        }

        /// <summary>
        /// Replaces the text with the chosen folder, offering the current text as the start folder.
        /// A null result changes nothing.
        /// </summary>
        private void Folder_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            string folder = FileIO.SelectFolder(((TextBox)GetControl(setting.Name, typeof(TextBox))).Text);
            if (folder != null)
            {
                ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = folder;
            }  
        }

        /// <summary>
        /// Runs on every change of the MAME folder text, including each typed character. Each run
        /// stores the text in IniValue and scans that folder.
        /// </summary>
        private void MameFolder_TextChanged(object sender, EventArgs e)
        {
            // search for exe file
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            setting.IniValue = ((TextBox)sender).Text;

            // The last entry returned by FileIO.GetFilesByDate is put into the text box named MAME
            // EXE. With no match, that box keeps its text.
            List<string> files = FileIO.GetFilesByDate(setting.IniValue, "mame*.exe");
            if (files.Count > 0)
            {
                GetControl("MAME EXE", typeof(TextBox)).Text = files[files.Count - 1].ToString();
            }

            // search for default folders
            foreach (XmlSetting s in SettingArray)
            {
                switch (s.IniName.ToLower())
                {
                    case "rompath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "roms")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "roms");
                        }
                        break;
                    case "snappath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "snap")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "snap");
                        }
                        break;
                    case "avisnappath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "avisnap")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "avisnap");
                        }
                        break;
                    case "flyerpath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "flyers")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "flyers");
                        }
                        break;
                    case "cabinetpath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "cabinets")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "cabinets");
                        }
                        break;
                    case "marqueepath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "marquees")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "marquees");
                        }
                        break;
                    case "panelpath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "cpanel")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "cpanel");
                        }
                        break;
                    case "titlepath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "titles")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "titles");
                        }
                        break;
                    case "iconpath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "icons")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "icons");
                        }
                        break;
                    case "manualpath":
                        if (System.IO.Directory.Exists(System.IO.Path.Combine(setting.IniValue, "manuals")))
                        {
                            GetControl(s.Name, typeof(TextBox)).Text = System.IO.Path.Combine(setting.IniValue, "manuals");
                        }
                        break;
                }
            }
        }

        /// <summary>
        /// Opens the option's URL through the shell. If that throws Win32Exception, it retries by
        /// starting xdg-open with the URL.
        /// </summary>
        private void Link_Click(object sender, EventArgs e)
        {
            XmlOption option = GetOptionByName(((Control)sender).Name);

            try
            {
                Process.Start(option.Url);
            }
            catch (System.ComponentModel.Win32Exception)
            {
                Process.Start("xdg-open", option.Url);
            }
        }

        /// <summary>
        /// Shared by the plain text rows: the box's Name finds the setting, and its text becomes
        /// IniValue on every change.
        /// </summary>
        private void TextBox_TextChanged(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);
            setting.IniValue = ((TextBox)sender).Text;
        }

        /// <summary>
        /// Shows the key capture dialog modally over the main form and copies its result out after
        /// it closes. The using block disposes the dialog.
        /// </summary>
        private void GetKey(string title, ref string KeyName, ref int KeyCode)
        {     
            using (frmGetKey frmKey = new frmGetKey(title))
            {
                frmKey.ShowDialog(Global.MainForm);
                KeyName = frmKey.KeyName;
                KeyCode = frmKey.KeyCode;
            }
        }

        /// <summary>
        /// Same as GetKey, with the joystick capture dialog.
        /// </summary>
        private void GetJoyValue(string title, ref string JoyName, ref int JoyValue)
        {
            using (frmGetJoyButton frmJoyButton = new frmGetJoyButton(title))
            {
                frmJoyButton.ShowDialog(Global.MainForm);
                JoyName = frmJoyButton.JoyName;
                JoyValue = frmJoyButton.JoyValue;
            }
        }

        /// <summary>
        /// A code of -1 from the dialog means no key and leaves everything as it was. Otherwise
        /// IniValue gets the code converted by KeyCodes.KeyToDIK, while the box shows the key name.
        /// </summary>
        private void DIKey_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            string KeyName = "";
            int KeyCode = -1;
            GetKey(((Control)sender).Name, ref KeyName, ref KeyCode);

            if (KeyCode != -1)
            {
                setting.IniValue = KeyCodes.KeyToDIK(KeyCode).ToString();
                ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = KeyName;
            }
        }

        /// <summary>
        /// Same capture as DIKey_Click, but the captured code is stored without conversion.
        /// </summary>
        private void VKKey_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            string KeyName = "";
            int KeyCode = -1;
            GetKey(((Control)sender).Name, ref KeyName, ref KeyCode);

            if (KeyCode != -1)
            {
                setting.IniValue = KeyCode.ToString();
                ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = KeyName;
            }
        }

        /// <summary>
        /// A value of -1 means nothing was captured. Otherwise the name is shown and the number,
        /// which GetJoyString turns back into text on the next draw, is stored.
        /// </summary>
        private void JoyButton_Click(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            string JoyName = "";
            int JoyValue = -1;
            GetJoyValue(((Control)sender).Name, ref JoyName, ref JoyValue);

            if (JoyValue != -1)
            {
                ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = JoyName;
                setting.IniValue = JoyValue.ToString();
            }
        }

        /// <summary>
        /// Maps the shown option name back to its IniName, ignoring case. Text that matches no
        /// option leaves IniValue unchanged.
        /// </summary>
        private void ComboBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            foreach (XmlOption option in setting.OptionArray)
            {
                if (option.Name.ToLower() == ((ComboBox)GetControl(setting.Name, typeof(ComboBox))).Text.ToLower())
                {
                    setting.IniValue = option.IniName;
                }
            }
        }

        /// <summary>
        /// Switches the page to another Daphne game slot. Once a slot has been loaded, every other
        /// setting reporting a change is written first. Global.DaphneIndex is then updated, and
        /// each key is renumbered, reread and shown again. Default is set to the loaded value, so
        /// SetDefaults afterwards restores the slot's stored values rather than the XML ones.
        /// </summary>
        private void DaphneSetup_SelectedIndexChanged(object sender, EventArgs e)
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            // save changed settings
            if (DaphneLoaded)
            {
                foreach (XmlSetting setting in SettingArray)
                {
                    // The keys still carry the previous slot number at this point, so these writes
                    // land in the slot being left.
                    if ((setting.Name != ((Control)sender).Name) && setting.IniValueChanged())
                    {
                        iniGameEx.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                    }
                }
            }
        
            // The new index has to be stored before the reload loop, because FixSectionNames reads
            // Global.DaphneIndex when renumbering each key.
            Global.DaphneIndex = ((ComboBox)sender).SelectedIndex;

            foreach (XmlSetting setting in SettingArray)
            {
                // The selector itself and its showdaphne entry are skipped, so only the slot's own
                // fields are reloaded.
                if (setting.Name != ((Control)sender).Name && setting.Type.ToLower() != "showdaphne")
                {
                    // read new value
                    if (setting.IniSection != null && setting.IniName != null)
                    {
                        // For example, key GameName_7 with the new index 2 becomes GameName_3.
                        FixSectionNames(setting);
                        setting.IniDefault = iniGameEx.ReadValue(setting.IniSection, setting.IniName);
                    }
                
                    switch (setting.Type.ToLower())
                    {
                        case "file":
                        case "filepath":
                        case "folder":
                        case "multifolder":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "textbox":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        // The option whose IniName equals the loaded value is selected by its
                        // display name. An empty value clears both the selection and Default. A
                        // non-empty value matching no option leaves the previous selection in
                        // place.
                        case "combobox":
                            ComboBox comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            foreach (XmlOption option in setting.OptionArray)
                            {
                                if (option.IniName.ToLower() == setting.IniDefault.ToLower())
                                {
                                    Controls.SelectComboBoxItem(comboBox, option.Name);
                                    setting.Default = option.Name;
                                }
                            }
                            if (setting.IniDefault == "")
                            {
                                comboBox.SelectedIndex = -1;
                                setting.Default = "";
                            }
                            break;
                    }
                }
            }

            // From here on, changing the selector saves the edits of the current slot before
            // switching.
            DaphneLoaded = true;
        }

        /// <summary>
        /// Same save, renumber and reload sequence as DaphneSetup_SelectedIndexChanged, applied to
        /// the HTML application slots and Global.HTMLAppsIndex.
        /// </summary>
        private void HTMLAppsSetup_SelectedIndexChanged(object sender, EventArgs e)
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            // save changed settings
            if (HTMLAppsLoaded)
            {
                foreach (XmlSetting setting in SettingArray)
                {
                    if ((setting.Name != ((Control)sender).Name) && setting.IniValueChanged())
                    {
                        iniGameEx.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                    }
                }
            }

            // Stored before the reload so FixSectionNames appends the new number. For example,
            // with index 0 a key Name_4 becomes Name_1.
            Global.HTMLAppsIndex = ((ComboBox)sender).SelectedIndex;

            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.Name != ((Control)sender).Name && setting.Type.ToLower() != "showhtmlapps")
                {
                    // read new value
                    if (setting.IniSection != null && setting.IniName != null)
                    {
                        FixSectionNames(setting);
                        setting.IniDefault = iniGameEx.ReadValue(setting.IniSection, setting.IniName);
                    }

                    switch (setting.Type.ToLower())
                    {
                        case "file":
                        case "filepath":
                        case "folder":
                        case "multifolder":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "textbox":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "combobox":
                            ComboBox comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            foreach (XmlOption option in setting.OptionArray)
                            {
                                if (option.IniName.ToLower() == setting.IniDefault.ToLower())
                                {
                                    Controls.SelectComboBoxItem(comboBox, option.Name);
                                    setting.Default = option.Name;
                                }
                            }
                            if (setting.IniDefault == "")
                            {
                                comboBox.SelectedIndex = -1;
                                setting.Default = "";
                            }
                            break;
                    }
                }
            }

            // Later slot changes will now save the current slot's edits first.
            HTMLAppsLoaded = true;
        }

        /// <summary>
        /// Same save, renumber and reload sequence as DaphneSetup_SelectedIndexChanged, applied to
        /// the external application slots and Global.ExternalAppsIndex.
        /// </summary>
        private void ExternalAppsSetup_SelectedIndexChanged(object sender, EventArgs e)
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            // save changed settings
            if (ExternalAppsLoaded)
            {
                foreach (XmlSetting setting in SettingArray)
                {
                    if ((setting.Name != ((Control)sender).Name) && setting.IniValueChanged())
                    {
                        iniGameEx.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                    }
                }
            }

            // Stored before the reload loop, because FixSectionNames reads it to renumber each
            // key.
            Global.ExternalAppsIndex = ((ComboBox)sender).SelectedIndex;

            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.Name != ((Control)sender).Name && setting.Type.ToLower() != "showexternalapps")
                {
                    // read new value
                    if (setting.IniSection != null && setting.IniName != null)
                    {
                        FixSectionNames(setting);
                        setting.IniDefault = iniGameEx.ReadValue(setting.IniSection, setting.IniName);
                    }

                    switch (setting.Type.ToLower())
                    {
                        case "file":
                        case "filepath":
                        case "folder":
                        case "multifolder":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "textbox":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "combobox":
                            ComboBox comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            foreach (XmlOption option in setting.OptionArray)
                            {
                                if (option.IniName.ToLower() == setting.IniDefault.ToLower())
                                {
                                    Controls.SelectComboBoxItem(comboBox, option.Name);
                                    setting.Default = option.Name;
                                }
                            }
                            if (setting.IniDefault == "")
                            {
                                comboBox.SelectedIndex = -1;
                                setting.Default = "";
                            }
                            break;
                    }
                }
            }

            ExternalAppsLoaded = true;
        }

        /// <summary>
        /// Same save, renumber and reload sequence as DaphneSetup_SelectedIndexChanged, applied to
        /// the radio station slots and Global.RadioStationsIndex.
        /// </summary>
        private void RadioStationsSetup_SelectedIndexChanged(object sender, EventArgs e)
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            // save changed settings
            if (RadioStationsLoaded)
            {
                foreach (XmlSetting setting in SettingArray)
                {
                    if ((setting.Name != ((Control)sender).Name) && setting.IniValueChanged())
                    {
                        iniGameEx.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                    }
                }
            }

            // Stored before the reload loop, because FixSectionNames reads it to renumber each
            // key.
            Global.RadioStationsIndex = ((ComboBox)sender).SelectedIndex;

            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.Name != ((Control)sender).Name && setting.Type.ToLower() != "showradiostations")
                {
                    // read new value
                    if (setting.IniSection != null && setting.IniName != null)
                    {
                        FixSectionNames(setting);
                        setting.IniDefault = iniGameEx.ReadValue(setting.IniSection, setting.IniName);
                    }

                    switch (setting.Type.ToLower())
                    {
                        case "file":
                        case "filepath":
                        case "folder":
                        case "multifolder":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "textbox":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "combobox":
                            ComboBox comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            foreach (XmlOption option in setting.OptionArray)
                            {
                                if (option.IniName.ToLower() == setting.IniDefault.ToLower())
                                {
                                    Controls.SelectComboBoxItem(comboBox, option.Name);
                                    setting.Default = option.Name;
                                }
                            }
                            if (setting.IniDefault == "")
                            {
                                comboBox.SelectedIndex = -1;
                                setting.Default = "";
                            }
                            break;
                    }
                }
            }

            RadioStationsLoaded = true;
        }

        /// <summary>
        /// Same save, renumber and reload sequence as DaphneSetup_SelectedIndexChanged, applied to
        /// the news feed slots and Global.NewsFeedsIndex.
        /// </summary>
        private void NewsFeedsSetup_SelectedIndexChanged(object sender, EventArgs e)
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            // save changed settings
            if (NewsFeedsLoaded)
            {
                foreach (XmlSetting setting in SettingArray)
                {
                    if ((setting.Name != ((Control)sender).Name) && setting.IniValueChanged())
                    {
                        iniGameEx.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                    }
                }
            }

            // Stored before the reload loop, because FixSectionNames reads it to renumber each
            // key.
            Global.NewsFeedsIndex = ((ComboBox)sender).SelectedIndex;

            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.Name != ((Control)sender).Name && setting.Type.ToLower() != "shownewsfeeds")
                {
                    // read new value
                    if (setting.IniSection != null && setting.IniName != null)
                    {
                        FixSectionNames(setting);
                        setting.IniDefault = iniGameEx.ReadValue(setting.IniSection, setting.IniName);
                    }

                    switch (setting.Type.ToLower())
                    {
                        case "file":
                        case "filepath":
                        case "folder":
                        case "multifolder":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "textbox":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "combobox":
                            ComboBox comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            foreach (XmlOption option in setting.OptionArray)
                            {
                                if (option.IniName.ToLower() == setting.IniDefault.ToLower())
                                {
                                    Controls.SelectComboBoxItem(comboBox, option.Name);
                                    setting.Default = option.Name;
                                }
                            }
                            if (setting.IniDefault == "")
                            {
                                comboBox.SelectedIndex = -1;
                                setting.Default = "";
                            }
                            break;
                    }
                }
            }

            NewsFeedsLoaded = true;
        }

        /// <summary>
        /// Same save, renumber and reload sequence, except that for the emulator setup section
        /// FixSectionNames renumbers the section rather than the key. For example, Emulator_4
        /// becomes Emulator_2 when the index changes to 1. This version also refreshes mapfile and
        /// oldatzip text rows and the database, customback and emuconfig lists.
        /// </summary>
        private void EmulatorSetup_SelectedIndexChanged(object sender, EventArgs e)
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            // save changed settings
            if (EmulatorLoaded)
            {
                foreach (XmlSetting setting in SettingArray)
                {
                    if ((setting.Name != ((Control)sender).Name) && setting.IniValueChanged())
                    {
                        iniGameEx.WriteValue(setting.IniSection, setting.IniName, setting.IniValue);
                    }
                }
            }

            // Stored before the reload loop, because FixSectionNames reads Global.EmulatorIndex to
            // rebuild each section name.
            Global.EmulatorIndex = ((ComboBox)sender).SelectedIndex;

            ComboBox comboBox = null;
            
            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.Name != ((Control)sender).Name && setting.Type.ToLower() != "showemulator")
                {
                    // read new value
                    if (setting.IniSection != null && setting.IniName != null)
                    {
                        FixSectionNames(setting);
                        setting.IniDefault = iniGameEx.ReadValue(setting.IniSection, setting.IniName);
                    }

                    switch (setting.Type.ToLower())
                    {
                        case "file": 
                        case "filepath": 
                        case "folder":
                        case "mapfile": 
                        case "oldatzip":
                        case "multifolder":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "textbox":
                            ((TextBox)GetControl(setting.Name, typeof(TextBox))).Text = setting.IniDefault;
                            setting.Default = setting.IniDefault;
                            break;
                        case "combobox":
                            comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            foreach (XmlOption option in setting.OptionArray)
                            {
                                if (option.IniName.ToLower() == setting.IniDefault.ToLower())
                                {
                                    Controls.SelectComboBoxItem(comboBox, option.Name);
                                    setting.Default = option.Name;
                                }
                            }
                            if (setting.IniDefault == "")
                            {
                                comboBox.SelectedIndex = -1;
                                setting.Default = "";
                            }
                            break;
                        // These lists hold the stored text itself, so the loaded value is selected
                        // directly instead of through an option's IniName.
                        case "database": 
                        case "customback":
                        case "emuconfig":
                            comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            Controls.SelectComboBoxItem(comboBox, setting.IniDefault);
                            setting.Default = setting.IniDefault;
                            break;
                    }
                }
            }

            EmulatorLoaded = true;
        }

        /// <summary>
        /// Stores the position of the chosen decoder, so the third entry is saved as 2. With no
        /// selection, SelectedIndex is -1 and that is what gets stored.
        /// </summary>
        private void DVDCodec_SelectedIndexChanged(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            setting.IniValue = ((ComboBox)sender).SelectedIndex.ToString();
        }

        /// <summary>
        /// Shared by the database, custom back, logos, config, font and 0 to 255 lists. The visible
        /// text is stored as it is, so the empty first entry stores an empty value.
        /// </summary>
        private void EmuConfig_SelectedIndexChanged(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            setting.IniValue = ((ComboBox)sender).Text;
        }

        /// <summary>
        /// The chosen address text is stored unchanged.
        /// </summary>
        private void IPAddress_SelectedIndexChanged(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            setting.IniValue = ((ComboBox)sender).Text;
        }

        /// <summary>
        /// Any device other than the all-devices entry is stored under its DirectInput instance
        /// name, as listed by GetJoysticks.
        /// </summary>
        private void Joy_SelectedIndexChanged(object sender, EventArgs e)
        {
            XmlSetting setting = GetSettingByName(((Control)sender).Name);

            // reset iniValue for all devices
            if (((ComboBox)sender).Text == "-all attached devices-")
            {
                setting.IniValue = "";
            }
            else
            {
                setting.IniValue = ((ComboBox)sender).Text;
            }
        }

        /// <summary>
        /// The sender's Name, which is the option name, picks the wizard mode, ignoring case. Names
        /// other than the four listed leave the mode alone.
        /// </summary>
        private void WizardMode_CheckedChanged(object sender, EventArgs e)
        {
            // option.Setting is the owning setting. Its Default records the chosen mode, which
            // DrawRadioButton uses to check a button when it draws a setting without an ini
            // section.
            XmlOption option = GetOptionByName(((Control)sender).Name);
            XmlSetting setting = option.Setting;

            switch (((Control)sender).Name.ToLower())
            {
                case "basic":
                    _parent.WizardMode = WizardModes.Basic;
                    setting.Default = ((Control)sender).Name;
                    break;
                case "advanced":
                    _parent.WizardMode = WizardModes.Advanced;
                    setting.Default = ((Control)sender).Name;
                    break;
                case "custom":
                    _parent.WizardMode = WizardModes.Custom;
                    setting.Default = ((Control)sender).Name;
                    break;
                case "search":
                    _parent.WizardMode = WizardModes.Search;
                    setting.Default = ((Control)sender).Name;
                    break;
            }
        }

        /// <summary>
        /// Runs the shared radio handling first. It then records the chosen answer in Default and
        /// points the owning list's SectionJump at that option's jump target.
        /// </summary>
        private void Question_CheckedChanged(object sender, EventArgs e)
        {
            // clear other radio buttons
            RadioButton_CheckedChanged(sender, e);

            XmlOption option = GetOptionByName(((Control)sender).Name);
            XmlSetting setting = option.Setting;

            // change wizard section jump
            setting.Default = option.Name;
            _parent.SectionJump = option.Jump;
        }

        /// <summary>
        /// Only the button becoming checked does any work; the one being cleared returns at once.
        /// IniValue takes the IniName of the option whose Name equals the button text. The chosen
        /// option's DefaultArray entries then preset other controls.
        /// </summary>
        private void RadioButton_CheckedChanged(object sender, EventArgs e)
        {
            if (!((RadioButton)sender).Checked)
            {
                return;
            }

            XmlSetting setting = GetOptionByName(((Control)sender).Name).Setting;

            // update selected ini value
            foreach (XmlOption option in setting.OptionArray)
            {
                if (option.Name.ToLower() == ((RadioButton)sender).Text.ToLower())
                {
                    setting.IniValue = option.IniName;
                }
            }


            // check for new default values
            XmlOption _option = GetOptionByName(((Control)sender).Name);
            foreach (XmlDefault _default in _option.DefaultArray)
            {
                // GetControl returns the first control with that name, so a preset applies only
                // when that control is a combo box. FindString is a case-insensitive prefix
                // search: a value Arc selects the first item starting with arc, and a value with
                // no match is skipped.
                Control control = GetControl(_default.Name);

                if (control.GetType() == typeof(ComboBox) && (((ComboBox)control).FindString(_default.Value) != -1))
                {
                    ((ComboBox)control).SelectedItem = ((ComboBox)control).Items[((ComboBox)control).FindString(_default.Value)];
                }
            }
        }

        /// <summary>
        /// Returns the first control in ControlArray with exactly this name, of any type, or null.
        /// When several controls share a name, the one added earliest wins.
        /// </summary>
        public Control GetControl(string name)
        {
            foreach (Control control in ControlArray)
            {
                if (control.Name == name)
                {
                    return control;
                }
            }

            return null;
        }

        /// <summary>
        /// Adds an exact type test, so subclasses do not match. The handlers use it to pick a row's
        /// text box or combo box by the setting name.
        /// </summary>
        public Control GetControl(string name, Type type)
        {
            foreach (Control control in ControlArray)
            {
                if (control.GetType() == type && control.Name == name)
                {
                    return control;
                }
            }

            return null;
        }

        /// <summary>
        /// Finds the first setting whose Type equals the argument exactly (case-sensitive), then
        /// the first control carrying that setting's name.
        /// </summary>
        public Control GetControlByType(string type)
        {
            XmlSetting setting = GetSettingByType(type);

            foreach (Control control in ControlArray)
            {
                if (control.Name == setting.Name)
                {
                    return control;
                }
            }

            return null;
        }

        /// <summary>
        /// Exact, case-sensitive match on the setting name. The first match is returned, or null
        /// when there is none.
        /// </summary>
        private XmlSetting GetSettingByName(string name)
        {
            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.Name == name)
                {
                    return setting;
                }
            }

            return null;
        }

        /// <summary>
        /// Exact, case-sensitive match on Type. The first match is returned, or null when there is
        /// none.
        /// </summary>
        private XmlSetting GetSettingByType(string type)
        {
            foreach (XmlSetting setting in SettingArray)
            {
                if (setting.Type == type)
                {
                    return setting;
                }
            }

            return null;
        }

        /// <summary>
        /// Asks each setting in page order through XmlSetting.GetOption. If two settings have an
        /// option with the same name, the earlier setting's option is returned.
        /// </summary>
        private XmlOption GetOptionByName(string name)
        {
            foreach (XmlSetting setting in SettingArray)
            {
                XmlOption _option = setting.GetOption(name);
                if (_option != null)
                {
                    return _option;
                }
            }

            return null;
        }

        /// <summary>
        /// Option display names in option order, used as combo box items.
        /// </summary>
        private string[] GetOptionArray(List<XmlOption> optionarray)
        {
            List<string> list = new List<string>();
            foreach (XmlOption option in optionarray)
            {
                list.Add(option.Name);
            }
            return list.ToArray();
        }

        /// <summary>
        /// Rereads the wizard settings file before returning, so a path saved since the last read
        /// is picked up.
        /// </summary>
        private string GetDefaultEmuPath()
        {
            FileIO.ReadSettings();
            return Settings.SetupWizard.EmuPath1;
        }

        /// <summary>
        /// Keeps the chosen download folder as the new default path and saves it at once.
        /// </summary>
        private void OnDownloadFolder(string destinationFolder)
        {
            Settings.SetupWizard.EmuPath1 = destinationFolder;
            FileIO.WriteSettings();
        }

        /// <summary>
        /// If the user agrees, the downloaded profiles and their check flags are kept in fields,
        /// and the default-path dialog is shown. frmProcessing is then built with the profile count
        /// and calls OnUpdateImportProfiles through OnUpdateLoop, while the main form shows the
        /// wait cursor. Declining imports nothing.
        /// </summary>
        private void OnDownloadComplete(List<EmuProfile> emuProfileList, bool[] checkList)
        {
            if (MessageBox.Show("Do you want to import and create default Emulator Profile(s) for the download(s)?", "Import", MessageBoxButtons.YesNo) == DialogResult.Yes)
            {
                this.EmuProfileList = emuProfileList;
                this.CheckList = checkList;
            
                EmuProfileManager.ShowDefaultPathDialog();

                Global.MainForm.Cursor = Cursors.WaitCursor;
                using (frmProcessing frmprocessing = new frmProcessing(emuProfileList.Count, 0, false))
                {
                    frmprocessing.OnUpdateLoop += new frmProcessing.UpdateLoopDelegate(OnUpdateImportProfiles);
                    frmprocessing.ShowDialog(Global.MainForm);
                }
                Global.MainForm.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Imports one profile, using LoopValue as the index into both lists. Unchecked entries are
        /// skipped. An existing profile is deleted and replaced only if the user agrees; otherwise
        /// it is skipped. The profile is added in the slot from GetEmptyEmuSlot, read from
        /// EmulatorConfig\&lt;Name&gt;.ini.
        /// </summary>
        private void OnUpdateImportProfiles(int LoopValue, int LoopCount)
        {
            if (CheckList[LoopValue])
            {
                int iEmulator = 0;

                // EmulatorExists reports the slot of the existing profile through iEmulator, and
                // DeleteEmu removes that slot before a new one is looked up.
                if (EmuProfileManager.EmulatorExists(EmuProfileList[LoopValue], out iEmulator))
                {
                    if (MessageBox.Show(string.Format("The {0} Profile Already Exists\nOverwrite?", EmuProfileList[LoopValue].Name), "Overwrite", MessageBoxButtons.YesNo) == DialogResult.Yes)
                    {
                        EmuProfileManager.DeleteEmu(iEmulator);
                    }
                    else
                    {
                        return;
                    }
                }

                iEmulator = EmuProfileManager.GetEmptyEmuSlot();
                string profilePath = Path.Combine(Settings.Folders.EmulatorConfig, EmuProfileList[LoopValue].Name+".ini");
                EmuProfileManager.AddEmulator(iEmulator, profilePath, false, false, false);
            }
        }

        /// <summary>
        /// Counts ini sections whose name contains emulator_ anywhere, ignoring case. So
        /// Emulator_12 counts, and so does any section with that text inside its name.
        /// </summary>
        private int GetEmulatorTotal()
        {
            int count = 0;
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            string[] sections = iniGameEx.EnumerateSections();
            foreach (string section in sections)
            {
                if (section.ToLower().IndexOf("emulator_") != -1)
                {
                    count++;
                }
            }
            return count;
        }

        /// <summary>
        /// Always lists 255 slots, numbered from 1, each showing the StartPageName of Emulator_N;
        /// an unused slot reads just "N: ". Combo index i therefore stands for section
        /// Emulator_(i+1), the same +1 that FixSectionNames applies.
        /// </summary>
        private string[] GetEmulators()
        {
            List<string> list = new List<string>();
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            for (int ic = 0; ic < 255; ic++)
            {
                list.Add((ic+1).ToString() + ": " + iniGameEx.ReadValue("Emulator_" + (ic+1).ToString(), "StartPageName"));
            }

            return list.ToArray();
        }

        /// <summary>
        /// 23 slots read from GameName_1 to GameName_23 in the Daphne section, numbered the same
        /// way, so index i maps to GameName_(i+1).
        /// </summary>
        private string[] GetDaphneGames()
        {
            List<string> list = new List<string>();
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            for (int ic = 0; ic < 23; ic++)
            {
                list.Add((ic + 1).ToString() + ": " + iniGameEx.ReadValue("Daphne", "GameName_" + (ic + 1).ToString()));

            }

            return list.ToArray();
        }

        /// <summary>
        /// Six slots read from Name_1 to Name_6 in HTMLApplications.
        /// </summary>
        private string[] GetHTMLApps()
        {
            List<string> list = new List<string>();
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            for (int ic = 0; ic < 6; ic++)
            {
                list.Add((ic+1).ToString() + ": " + iniGameEx.ReadValue("HTMLApplications", "Name_" + (ic+1).ToString()));
            }

            return list.ToArray();
        }

        /// <summary>
        /// 25 slots read from Name_1 to Name_25 in ExternalApplications.
        /// </summary>
        private string[] GetExternalApps()
        {
            List<string> list = new List<string>();
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            for (int ic = 0; ic < 25; ic++)
            {
                list.Add((ic+1).ToString() + ": " + iniGameEx.ReadValue("ExternalApplications", "Name_" + (ic+1).ToString()));
            }

            return list.ToArray();
        }

        /// <summary>
        /// 36 slots read from Name_1 to Name_36 in the Radio section.
        /// </summary>
        private string[] GetRadioStations()
        {
            List<string> list = new List<string>();
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);

            for (int ic = 0; ic < 36; ic++)
            {
                list.Add((ic+1).ToString() + ": " + iniGameEx.ReadValue("Radio", "Name_" + (ic+1).ToString()));
            }

            return list.ToArray();
        }

        /// <summary>
        /// 30 fixed labels. Unlike the other selectors, nothing is read from the ini.
        /// </summary>
        private string[] GetNewsFeeds()
        {
            List<string> list = new List<string>();

            for (int ic = 0; ic < 30; ic++)
            {
                list.Add("News Feed " + (ic + 1).ToString());
            }

            return list.ToArray();
        }

        /// <summary>
        /// Returns the stored number as an index, or -1 when the value is empty or Convert.ToInt32
        /// fails. For example, "3" gives 3 and "abc" gives -1.
        /// </summary>
        private int GetComboBoxIndex(string section, string name)
        {
            int result = -1;
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            string value = iniGameEx.ReadValue(section, name);
            if (value == "")
            {
                return -1;
            }

            try
            {
                result = System.Convert.ToInt32(value);
            }
            catch
            {
                return -1;
            }

            return result;
        }

        /// <summary>
        /// Turns an empty ini value into null so callers can tell an unset key apart. Any other
        /// text is returned unchanged.
        /// </summary>
        private string GetComboBoxValue(string section, string name)
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            string result = iniGameEx.ReadValue(section, name);
            if (result == "")
            {
                return null;
            }

            return result;
        }

        /// <summary>
        /// Lists the decoder names from DvdCore.DvdEngine in decoder order, so positions match the
        /// index stored by DVDCodec_SelectedIndexChanged. Any exception while creating the engine
        /// or listing decoders yields a single empty entry.
        /// </summary>
        private string[] GetDVDCodecs()
        {
            List<string> list = new List<string>();

            try
            {
                DvdCore.DvdEngine dvdEngin = new DvdCore.DvdEngine();
                for (int ic = 0; ic < dvdEngin.GetVideoSPDecoderCount(); ic++)
                {
                    list.Add(dvdEngin.GetVideoSPDecoderName(ic));
                }
            }
            catch
            {
                return new string[] { "" };
            }

            return list.ToArray();
        }

        /// <summary>
        /// 200 to 203 are the four directions and 300 to 303 the POV directions. Every other value
        /// is shown as a button number, so 5 gives Button 5.
        /// </summary>
        internal static string GetJoyString(int joyValue)
        {
            switch (joyValue)
            {
                case 200:
                    return "Left";
                case 201:
                    return "Right";
                case 202:
                    return "Up";
                case 203:
                    return "Down";
                case 300:
                    return "POV Left";
                case 301:
                    return "POV Right";
                case 302:
                    return "POV Up";
                case 303:
                    return "POV Down";
                default:
                    return string.Format("Button {0}", joyValue);
            }
        }

        /// <summary>
        /// The all-devices entry always comes first, followed by the instance names of the game
        /// controllers DirectInput reports as attached. ShowSettings and Joy_SelectedIndexChanged
        /// compare against the same text, so all three must stay identical.
        /// </summary>
        private string[] GetJoysticks()
        {
            List<string> list = new List<string>();
            list.Add("-all attached devices-");

            foreach (DeviceInstance di in Manager.GetDevices(DeviceClass.GameControl, EnumDevicesFlags.AttachedOnly))
            {
                list.Add(di.InstanceName);
            }

            return list.ToArray();
        }

        /// <summary>
        /// An empty first entry allows choosing no database. It is followed by the .mdb names from
        /// the emulator data folder, without extension.
        /// </summary>
        private string[] GetDatabases()
        {
            List<string> list = new List<string>();
            List<string> files = FileIO.GetFilesWithoutExtension(Settings.Folders.EmulatorData, "*.mdb");
            list.Add("");

            foreach (string file in files)
            {
                list.Add(file);
            }

            return list.ToArray();
        }

        /// <summary>
        /// Builds one row per option for the theme downloader: an empty select cell, the name, and
        /// the description under the Author column. urlArray is filled at the same indexes, so row
        /// i downloads urlArray[i].
        /// </summary>
        private string[][] GetOptionDownloadArray(XmlSetting setting, out string[] urlArray)
        {
            string[][] array = new string[setting.OptionArray.Count][];
            urlArray = new string[setting.OptionArray.Count];

            for (int ic = 0; ic < array.Length; ic++)
            {
                array[ic] = new string[]
                {
                    "",
                    setting.OptionArray[ic].Name,
                    setting.OptionArray[ic].Description
                };

                urlArray[ic] = setting.OptionArray[ic].Url;
            }

            return array; 
        }

        /// <summary>
        /// An empty entry first, then the .png files FileIO.GetFiles returns from the current
        /// theme's media folder.
        /// </summary>
        private string[] GetCustomBack()
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            List<string> list = new List<string>();

            string themeName = iniGameEx.ReadValue("General", "Theme");
            string mediaFolder = GetThemeMediaFolder();

            List<string> files = FileIO.GetFiles(mediaFolder, "*.png");
            list.Add("");
            foreach (string str in files)
            {
                list.Add(str);
            }

            return list.ToArray();
        }

        /// <summary>
        /// Collects logo names from the current theme's LOGOS folder, then from the Default -
        /// Default theme, dropping extensions and duplicates. So title.png and title.avi give one
        /// entry, and a name found in both folders appears once. Sorting keeps the empty entry
        /// first, because an empty string orders before any other.
        /// </summary>
        private string[] GetLogos()
        {
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            List<string> list = new List<string>();

            string themeName = iniGameEx.ReadValue("General", "Theme");
            string mediaFolder = GetThemeMediaFolder();

            // check theme media folder
            string logosMediaFolder = System.IO.Path.Combine(mediaFolder, "LOGOS");
            list.Add("");
            if (Directory.Exists(logosMediaFolder))
            {
                List<string> files = FileIO.GetFiles(logosMediaFolder, ".png", ".jpg", ".avi", ".mpg", ".mpeg");
                foreach (string str in files)
                {
                    string file = System.IO.Path.GetFileNameWithoutExtension(str);
                    if (!list.Contains(file))
                    {
                        list.Add(file);
                    }
                }
            }

            // check default theme media folder
            logosMediaFolder = System.IO.Path.Combine(Settings.Folders.App, @"THEMES\Default - Default\MEDIA\LOGOS");
            if (Directory.Exists(logosMediaFolder))
            {
                List<string> files = FileIO.GetFiles(logosMediaFolder, ".png", ".jpg", ".avi", ".mpg", ".mpeg");
                foreach (string str in files)
                {
                    string file = System.IO.Path.GetFileNameWithoutExtension(str);
                    if (!list.Contains(file))
                    {
                        list.Add(file);
                    }
                }
            }

            list.Sort();
            return list.ToArray();
        }

        /// <summary>
        /// Uses the folder named by ThemeImages in the theme's Theme.ini when that is set and its
        /// MEDIA folder exists. Otherwise it falls back to the theme's own MEDIA folder, returned
        /// without checking that it exists. For example, theme A with ThemeImages B gives
        /// THEMES\B\MEDIA when that folder is present.
        /// </summary>
        private string GetThemeMediaFolder()
        {
            string mediaFolder;
            IniFile iniGameEx = new IniFile(Settings.Files.GameExIni);
            string themeName = iniGameEx.ReadValue("General", "Theme");

            // check main theme folder
            string themeFile = System.IO.Path.Combine(Settings.Folders.App, @"THEMES\" + themeName + @"\Theme.ini");
            IniFile iniTheme = new IniFile(themeFile);
            string themeImages = iniTheme.ReadValue("General", "ThemeImages");
            if (!String.IsNullOrEmpty(themeImages))
            {
                mediaFolder = System.IO.Path.Combine(Settings.Folders.App, @"THEMES\" + themeImages + @"\MEDIA");
                if (System.IO.Directory.Exists(mediaFolder))
                {
                    return mediaFolder;
                }
            }

            mediaFolder = System.IO.Path.Combine(Settings.Folders.App, @"THEMES\" + themeName + @"\MEDIA");
            return mediaFolder;
        }

        /// <summary>
        /// An empty entry, then the advanced config names without .ini. EditConfig_Click opens
        /// &lt;name&gt;.ini from the same folder.
        /// </summary>
        private string[] GetEmuConfig()
        {
            List<string> list = new List<string>();
            List<string> files = FileIO.GetFilesWithoutExtension(Settings.Folders.AdvancedEmulatorConfig, "*.ini");
            list.Add(String.Empty);
            foreach (string file in files)
            {
                list.Add(file);
            }

            return list.ToArray();
        }

        /// <summary>
        /// The loopback address first, then every address DNS resolves for this machine's host
        /// name, which may include IPv6 addresses.
        /// </summary>
        private string[] GetIPAddress()
        {
            List<string> list = new List<string>();
            list.Add("127.0.0.1");
            IPHostEntry host = Dns.GetHostEntry(Dns.GetHostName());
            for (int ic = 0; ic < host.AddressList.Length; ic++)
            {
                list.Add(host.AddressList[ic].ToString());
            }

            return list.ToArray();
        }

        /// <summary>
        /// An empty entry first, then the installed font family names.
        /// </summary>
        private string[] GetFonts()
        {
            List<string> list = new List<string>();

            InstalledFontCollection installedFontCollection = new InstalledFontCollection();
            FontFamily[] fontFamilies = installedFontCollection.Families;
            list.Add("");
            for (int ic = 0; ic < fontFamilies.Length; ic++)
            {
                list.Add(fontFamilies[ic].Name);
            }

            return list.ToArray();
        }

        /// <summary>
        /// 257 entries: an empty one, then 0 to 255 as text. The text is what gets saved, so the
        /// empty entry stores an empty value.
        /// </summary>
        private string[] Get255()
        {
            List<string> list = new List<string>();
            list.Add("");
            for (int ic = 0; ic <= 255; ic++)
            {
                list.Add(ic.ToString());
            }

            return list.ToArray();
        }

        /// <summary>
        /// Disposes every page control, which also takes it off the panel, and empties the list so
        /// a later ShowSettings starts fresh. Page helpers are released separately by DisposeClass.
        /// </summary>
        public void RemoveControls()
        {
            foreach (Control control in ControlArray)
            {
                control.Dispose();
            }

            ControlArray.Clear();
        }

        /// <summary>
        /// Renumbers a setting's ini address for the slot currently chosen in Global. The text
        /// after the last underscore of both section and key is cut first, so repeated calls do not
        /// stack numbers. For example, Emulator_3 becomes Emulator_, then Emulator_5 in the
        /// emulator setup section with index 4. The other listed sections renumber the key instead.
        /// In unlisted sections, a name with an underscore keeps the trailing underscore and gets
        /// no number.
        /// </summary>
        public void FixSectionNames(XmlSetting setting)
        {
            if (setting.IniSection != null && setting.IniName != null)
            {
                // fix iniName by removing _??
                if (setting.IniSection.LastIndexOf("_") != -1)
                {
                    // The +1 keeps the underscore itself, so the EndsWith tests below succeed.
                    setting.IniSection = setting.IniSection.Substring(0, setting.IniSection.LastIndexOf("_") + 1);
                }

                if (setting.IniName.LastIndexOf("_") != -1)
                {
                    setting.IniName = setting.IniName.Substring(0, setting.IniName.LastIndexOf("_") + 1);
                }

                // The section's own name, with brackets removed and lower-cased, chooses the
                // counter. Adding 1 turns the zero-based combo index into the one-based number
                // used in the ini.
                switch (Convert.RemoveBrackets(_name).ToLower())
                {
                    case "emulator setup":
                        if (setting.IniSection.EndsWith("_"))
                        {
                            setting.IniSection += (Global.EmulatorIndex+1).ToString();
                            break;
                        }
                        break;
                    case "html applications":
                        if (setting.IniName.EndsWith("_"))
                        {
                            setting.IniName += (Global.HTMLAppsIndex + 1).ToString();
                            break;
                        }
                        break;
                    case "daphne":
                        if (setting.IniName.EndsWith("_"))
                        {
                            setting.IniName += (Global.DaphneIndex + 1).ToString();
                            break;
                        }
                        break;
                    case "external applications":
                        if (setting.IniName.EndsWith("_"))
                        {
                            setting.IniName += (Global.ExternalAppsIndex + 1).ToString();
                            break;
                        }
                        break;
                    case "radio stations":
                        if (setting.IniName.EndsWith("_"))
                        {
                            setting.IniName += (Global.RadioStationsIndex + 1).ToString();
                            break;
                        }
                        break;
                    case "news feeds":
                        if (setting.IniName.EndsWith("_"))
                        {
                            setting.IniName += (Global.NewsFeedsIndex + 1).ToString();
                            break;
                        }
                        break;
                }
            }
        }

        /// <summary>
        /// After confirmation, puts each drawn control back to its setting's Default. Types not
        /// listed here, such as label, font, database and logos, are left as they are.
        /// </summary>
        public void SetDefaults()
        {
            if (MessageBox.Show("Are you sure you want to set options to default?", "Set Defaults?", MessageBoxButtons.YesNo) == DialogResult.Yes)
            {
                Control control;
                foreach (XmlSetting setting in SettingArray)
                {
                    switch (setting.Type.ToLower())
                    {
                        case "label": break;
                        case "file":
                        case "filepath":
                        case "folder":
                        case "multifolder":
                        case "mamefolder":
                            // Setting Text raises TextChanged on the box, so the change handler
                            // passed when the row was drawn runs. For a mamefolder row, that
                            // handler also rescans the folder.
                            control = GetControl(setting.Name, typeof(TextBox));
                            ((TextBox)control).Text = setting.Default;
                            break;
                        case "textbox":
                            control = GetControl(setting.Name, typeof(TextBox));
                            ((TextBox)control).Text = setting.Default;
                            break;
                        case "dikey":
                            // Key rows have no change handler on their text box, so IniValue is
                            // set directly here. The box only gets the readable name of the
                            // numeric Default.
                            setting.IniValue = setting.Default;
                            control = GetControl(setting.Name, typeof(TextBox));
                            ((TextBox)control).Text = KeyCodes.DIKToString(System.Convert.ToInt32(setting.Default));
                            break;
                        case "vkkey":
                            setting.IniValue = setting.Default;
                            control = GetControl(setting.Name, typeof(TextBox));
                            ((TextBox)control).Text = KeyCodes.KeyToString(System.Convert.ToInt32(setting.Default));
                            break;
                        case "joybutton":
                            setting.IniValue = setting.Default;
                            control = GetControl(setting.Name, typeof(TextBox));
                            ((TextBox)control).Text = GetJoyString(System.Convert.ToInt32(setting.Default));
                            break;
                        case "combobox":
                        case "ip":
                            // Selected by the Default text; for combobox settings, Default holds
                            // an option's display name.
                            ComboBox comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            Controls.SelectComboBoxItem(comboBox, setting.Default);
                            break;
                        case "radiobutton":
                            // Checks the button whose text equals Default, ignoring case. Checking
                            // it raises CheckedChanged, which updates IniValue.
                            foreach (XmlOption option in setting.OptionArray)
                            {
                                control = GetControl(option.Name, typeof(RadioButton));
                                if (((RadioButton)control).Text.ToLower() == setting.Default.ToLower())
                                {
                                    ((RadioButton)control).Checked = true;
                                }
                            }
                            break;
                        case "dvdcodec":
                        case "joy":
                            comboBox = (ComboBox)GetControl(setting.Name, typeof(ComboBox));
                            // For these two types Default is an index. It is applied only when it
                            // is an integer below the item count, so Default 2 with five decoders
                            // selects the third.
                            if (IsInteger(setting.Default) == true && System.Convert.ToInt32(setting.Default) < comboBox.Items.Count)
                            {
                                comboBox.SelectedIndex = System.Convert.ToInt32(setting.Default);
                            }
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Disposes each page helper created by ShowSettings and clears its field. Calling it again
        /// does nothing, and a later ShowSettings can create new helpers. Controls in ControlArray
        /// are left to RemoveControls.
        /// </summary>
        public void DisposeClass()
        {
            if (EmuSelection != null)
            {
                EmuSelection.Dispose();
                EmuSelection = null;
            }

            if (EmuDownload != null)
            {
                EmuDownload.Dispose();
                EmuDownload = null;
            }

            if (ThemeDownload != null)
            {
                ThemeDownload.Dispose();
                ThemeDownload = null;
            }

            if (ThemeSelect != null)
            {
                ThemeSelect.Dispose();
                ThemeSelect = null;
            }

            if (checkKaraoke != null)
            {
                checkKaraoke.Dispose();
                checkKaraoke = null;
            }

            if (thankYou != null)
            {
                thankYou.Dispose();
                thankYou = null;
            }

            if (customSelect != null)
            {
                customSelect.Dispose();
                customSelect = null;
            }

            if (searchSelect != null)
            {
                searchSelect.Dispose();
                searchSelect = null;
            }

            if (verifySetup != null)
            {
                verifySetup.Dispose();
                verifySetup = null;
            }
        }

        #region Public Properties

        /// <summary>
        /// The section name is also what FixSectionNames matches to pick the slot counter for ini
        /// keys.
        /// </summary>
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        public string Mode
        {
            get { return _mode; }
            set { _mode = value; }
        }

        public string Description
        {
            get { return _description; }
            set { _description = value; }
        }

        #endregion
    }
}
