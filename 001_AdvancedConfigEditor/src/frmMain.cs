/*
 * Edits one INI settings file through a tabbed form of check boxes, a trackbar and editable lists.
 * frmMain_Load fills every control from Settings.Files.Ini through ReadConfig, and WriteConfig
 * copies them back section by section when the user saves, saves as, or closes the window. Key
 * columns show Keys enum names but the file holds their integer codes, so StrIntToKeyName and
 * StrToKeyInt convert in each direction. Settings.Files.Ini is the shared state: Open and SaveAs
 * replace it first, and every later read, write and status label uses it.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Convert = AdvancedConfigEditor.Convert;

namespace AdvancedConfigEditor
{
    public partial class frmMain : Form
    {
        public frmMain()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Twenty control names that serve as both the row labels and the INI key names for the
        /// JoyMapping and GamePadExit sections, so renaming one changes which key is read and
        /// written.
        /// </summary>
        private readonly string[] JoyControls = new[]
                                                    {
                                                        "Left", "Up", "Right", "Down","Button1", "Button2",
                                                        "Button3", "Button4", "Button5", "Button6", "Button7",
                                                        "Button8", "Button9", "Button10", "Button11", "Button12",
                                                        "Button13", "Button14", "Button15", "Button16"
                                                    };

        #region Form events
        /// <summary>
        /// The order matters: the version text is substituted before the file is read, and the cell
        /// handlers are attached after the lists have been filled.
        /// </summary>
        private void frmMain_Load(object sender, EventArgs e)
        {
            // tabPPJoyKey is taken off the tab control at every start, so its list is never
            // filled, read or written here.
            tabControlMain.TabPages.Remove(tabPPJoyKey);

            Text = Text.Replace("[VERSION]", Global.Version);
            lblAbout.Text = lblAbout.Text.Replace("[VERSION]", Global.Version);

            UpdateToolStripLabel();
            ReadConfig();

            // These handlers are attached only here, once, even though Open can run ReadConfig
            // again later; lvwGamePadExit gets none because its column uses a combo box cell.
            lvwProcessWait.ItemChanged += lvwProcessWait_ItemChanged;
            lvwJoyMapping.ItemChanged += lvwJoyMapping_ItemChanged;
            lvwBlockKeys.ItemChanged += lvwBlockKeys_ItemChanged;
            lvwKeyboardReMap.ItemChanged += lvwKeyboardReMap_ItemChanged;

            CheckRegistration();
        }

        /// <summary>
        /// When no file path is set, the label keeps its previous text.
        /// </summary>
        private void UpdateToolStripLabel()
        {
            if (!string.IsNullOrEmpty(Settings.Files.Ini))
            {
                toolStripStatusLabel1.Text = Path.GetFileNameWithoutExtension(Settings.Files.Ini);
            }
        }

        /// <summary>
        /// Turns a Keys name back into its integer code as text, e.g. "A" becomes "65". An empty or
        /// unknown name matches nothing and yields an empty string, which is then written as an
        /// empty value.
        /// </summary>
        private string StrToKeyInt(string keyName)
        {
            foreach (Keys xKey in Enum.GetValues(typeof(Keys)))
            {
                // Matching compares against ToString of each enum value, which is the same text
                // StrIntToKeyName produces, so names shown in the list convert back even where
                // several Keys names share one number.
                if (keyName.Equals(xKey.ToString()))
                {
                    return ((int)xKey).ToString();
                }
            }

            return string.Empty;
        }

        /// <summary>
        /// Turns a stored integer code into a Keys name for display, e.g. "65" becomes "A".
        /// </summary>
        private string StrIntToKeyName(string keyNum)
        {
            int xNum = Convert.StrToInt(keyNum);

            // A value of 0 shows an empty cell.
            if (xNum == 0)
                return string.Empty;

            // A number with no named Keys member shows as its digits, because enum ToString falls
            // back to the numeric value.
            return ((Keys)xNum).ToString();
        }

        /// <summary>
        /// Column 1 asks for an executable through a file dialog. Choosing "emu.exe" stores "emu",
        /// which matches the page's instruction to leave out the extension.
        /// </summary>
        private void lvwProcessWait_ItemChanged(int row, int col, string oldText, string newText)
        {
            // Check for the column that cell is in
            switch (col)
            {
                      case 1:
                          string xFilename;
                    
                    if (FileIO.TryOpenFile(this, null, null, ".exe", out xFilename))
                    {
                        lvwProcessWait.SetCellText(row, col, Path.GetFileNameWithoutExtension(xFilename));
                    }
                    else
                    {
                        // Cancelling the dialog clears the cell, so cancelling also removes an
                        // existing process entry.
                        lvwProcessWait.SetCellText(row, col, string.Empty);
                    }
                    
                    break;
            }
        }

        /// <summary>
        /// Column 1 asks for a key through frmInput and reads the result from its static KeyCode
        /// after the dialog closes. Cancelling leaves the cell as it was.
        /// </summary>
        private void lvwJoyMapping_ItemChanged(int row, int col, string oldText, string newText)
        {
            // Check for the column that cell is in
            switch (col)
            {
                case 1:

                    using (var frm = new frmInput())
                    {
                        if (frm.ShowDialog(this) == DialogResult.OK)
                        {
                            // Keys.None becomes an empty cell rather than the text "None", so
                            // StrToKeyInt later writes an empty value for it.
                            var xKey = (frmInput.KeyCode == Keys.None) ? string.Empty : frmInput.KeyCode.ToString();
                            
                            lvwJoyMapping.SetCellText(row, col, xKey);
                        }
                    }
                    
                    break;
            }
        }

        /// <summary>
        /// Behaves the same as the joy mapping handler, for the five block-key slots.
        /// </summary>
        private void lvwBlockKeys_ItemChanged(int row, int col, string oldText, string newText)
        {
            // Check for the column that cell is in
            switch (col)
            {
                case 1:
                    using (var frm = new frmInput())
                    {
                        if (frm.ShowDialog(this) == DialogResult.OK)
                        {
                            var xKey = (frmInput.KeyCode == Keys.None) ? string.Empty : frmInput.KeyCode.ToString();

                            lvwBlockKeys.SetCellText(row, col, xKey);
                        }
                    }

                    break;
            }
        }

        /// <summary>
        /// Both columns hold keys: column 0 is the key being replaced and column 1 is its
        /// replacement. Each column opens its own frmInput dialog and writes only its own cell.
        /// </summary>
        private void lvwKeyboardReMap_ItemChanged(int row, int col, string oldText, string newText)
        {
            // Check for the column that cell is in
            switch (col)
            {
                case 0:
                    using (var frm = new frmInput())
                    {
                        if (frm.ShowDialog(this) == DialogResult.OK)
                        {
                            var xKey = (frmInput.KeyCode == Keys.None) ? string.Empty : frmInput.KeyCode.ToString();

                            lvwKeyboardReMap.SetCellText(row, col, xKey);
                        }
                    }
                    break;
                case 1:
                    using (var frm = new frmInput())
                    {
                        if (frm.ShowDialog(this) == DialogResult.OK)
                        {
                            var xKey = (frmInput.KeyCode == Keys.None) ? string.Empty : frmInput.KeyCode.ToString();

                            lvwKeyboardReMap.SetCellText(row, col, xKey);
                        }
                    }
                    break;
            }
        }

        /// <summary>
        /// A registered copy hides the four badge images. An unregistered copy keeps the badges
        /// visible and disables three feature groups, whose settings are still loaded and saved
        /// unchanged.
        /// </summary>
        private void CheckRegistration()
        {
            if (CheckReg.IsRegistered())
            {
                picRegOnly1.Visible = false;
                picRegOnly2.Visible = false;
                picRegOnly3.Visible = false;
                picRegOnly4.Visible = false;
                return;
            }

            grpMouseMapping.Enabled = false;
            grpKeyboardReMap.Enabled = false;
            grpBlockKeys.Enabled = false;
        }

        /// <summary>
        /// Every close, including Exit, saves to the current file without asking. When that save
        /// fails, the window stays open unless the user chooses to close without saving.
        /// </summary>
        private void frmMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            // WriteConfig returns true when no file is set, so in that case the window closes
            // without any prompt.
            if (!WriteConfig())
                e.Cancel = MessageBox.Show(this, "Close without saving?", Text, MessageBoxButtons.YesNo) != DialogResult.Yes;
        }

        #endregion

        #region File saving and loading functions

        /// <summary>
        /// Each section is read with a default for missing keys. Any exception ends the load at
        /// that point, and the controls not yet reached keep their earlier contents.
        /// </summary>
        private void ReadConfig()
        {
            try
            {
                IniFile xIni = new IniFile(Settings.Files.Ini);

                chkEnabled.Checked = xIni.ReadBooleanDefault("General", "Enabled", true);
                chkMapBack.Checked = xIni.ReadBooleanDefault("General", "MapBack", true);
                chkMapEscape.Checked = xIni.ReadBooleanDefault("General", "MapEscape", true);
                txtKeysToSendOnExit.Text = xIni.ReadStringDefault("General", "KeysToSendOnExit", string.Empty);
                chkEmuWaitForKeys.Checked = xIni.ReadBooleanDefault("General", "EmuWaitForKeys", true);
                
                lvwProcessWait.Items.Clear();

                // Four fixed rows whose labels "Process1".."Process4" become the INI key names
                // that WriteConfig writes back.
                for (int i = 0; i < 4; i++)
                {
                    string xRef = string.Format("Process{0}", i + 1);

                    string xValue = xIni.ReadStringDefault("General", xRef, string.Empty);

                    lvwProcessWait.Items.Add(xRef);
                    lvwProcessWait.Items[lvwProcessWait.Items.Count - 1].SubItems.AddRange(new[] { xValue });
                }

                // Column 1 is the value column that lvwProcessWait_ItemChanged acts on.
                lvwProcessWait.AddButtonCell(-1, 1);

                chkJoyMappingEnabled.Checked = xIni.ReadBooleanDefault("JoyMapping", "JoyMappingEnabled", false);

                lvwJoyMapping.Items.Clear();

                for (int i = 0; i < JoyControls.Length; i++)
                {
                    // JoyMapping values are stored as key codes and are converted to names only
                    // for display.
                    var xValue = StrIntToKeyName(xIni.ReadStringDefault("JoyMapping", JoyControls[i], string.Empty));

                    lvwJoyMapping.Items.Add(JoyControls[i]);
                    lvwJoyMapping.Items[lvwJoyMapping.Items.Count - 1].SubItems.AddRange(new[] { xValue });
                }

                lvwJoyMapping.AddButtonCell(-1, 1);

                chkGamePadExit.Checked = xIni.ReadBooleanDefault("GamePadExit", "MapGamePadExit", false);

                lvwGamePadExit.Items.Clear();

                for (int i = 0; i < JoyControls.Length; i++)
                {
                    // GamePadExit values stay as raw text, with no key conversion in either
                    // direction.
                    var xValue = xIni.ReadStringDefault("GamePadExit", JoyControls[i], string.Empty);

                    lvwGamePadExit.Items.Add(JoyControls[i]);
                    lvwGamePadExit.Items[lvwGamePadExit.Items.Count - 1].SubItems.AddRange(new[] { xValue });
                }

                // The choices are an empty string, "True" and "0", matching the page's
                // instructions, and they are saved as exactly that text.
                lvwGamePadExit.AddComboBoxCell(-1, 1, new[]{ string.Empty, "True", "0" });

                chkMouseMappingEnabled.Checked = xIni.ReadBooleanDefault("MouseMapping", "MouseMappingEnabled", false);
                // The trackbar accepts 0 to 20, so a stored value outside that range is brought to
                // the nearest end rather than ending the load here.
                trkMouseSpeed.Value = Math.Max(trkMouseSpeed.Minimum, Math.Min(trkMouseSpeed.Maximum, xIni.ReadIntegerDefault("MouseMapping", "MouseSpeed", 0)));

                chkBlockKeysEnabled.Checked = xIni.ReadBooleanDefault("BlockKeys", "Enabled", false);

                lvwBlockKeys.Items.Clear();

                // Five fixed slots whose labels "BlockKey_1".."BlockKey_5" double as the INI key
                // names.
                for (int i = 0; i < 5; i++)
                {
                    string xRef = string.Format("BlockKey_{0}", i + 1);

                    string xValue = StrIntToKeyName(xIni.ReadStringDefault("BlockKeys", xRef, string.Empty));

                    lvwBlockKeys.Items.Add(xRef);
                    lvwBlockKeys.Items[lvwBlockKeys.Items.Count - 1].SubItems.AddRange(new[] { xValue });
                }

                lvwBlockKeys.AddButtonCell(-1, 1);

                chkKeyboardReMapEnabled.Checked = xIni.ReadBooleanDefault("KeyboardReMap", "Enabled", false);

                lvwKeyboardReMap.Items.Clear();

                // Thirty-two remap slots are always shown. The slot number exists only in the key
                // names, so it comes from the row position here and again in WriteConfig.
                for (int i = 0; i < 32; i++)
                {
                    string xRefFrom = string.Format("Remap_{0}_From_VK", i + 1);
                    string xRefTo = string.Format("Remap_{0}_To_VK", i + 1);

                    string xValueFrom = StrIntToKeyName(xIni.ReadStringDefault("KeyboardReMap", xRefFrom, string.Empty));
                    string xValueTo = StrIntToKeyName(xIni.ReadStringDefault("KeyboardReMap", xRefTo, string.Empty));

                    // The row text holds the from key itself rather than a label, unlike the other
                    // lists.
                    lvwKeyboardReMap.Items.Add(xValueFrom);
                    lvwKeyboardReMap.Items[lvwKeyboardReMap.Items.Count - 1].SubItems.AddRange(new[] { xValueTo });
                }

                // Both columns become editable, matching the two cases handled in
                // lvwKeyboardReMap_ItemChanged.
                lvwKeyboardReMap.AddButtonCell(-1, 0);
                lvwKeyboardReMap.AddButtonCell(-1, 1);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Writes every control back to Settings.Files.Ini and returns whether the save succeeded.
        /// Any exception is shown in a message box and returns false, which is what lets
        /// frmMain_FormClosing keep the window open.
        /// </summary>
        private bool WriteConfig()
        {
            try
            {
                // With no file chosen there is nothing to save, and this counts as success.
                if (string.IsNullOrEmpty(Settings.Files.Ini))
                    return true;

                IniFile xIni = new IniFile(Settings.Files.Ini);

                xIni.WriteBoolean("General", "Enabled", chkEnabled.Checked);
                xIni.WriteBoolean("General", "MapBack", chkMapBack.Checked);
                xIni.WriteBoolean("General", "MapEscape", chkMapEscape.Checked);
                xIni.WriteString("General", "KeysToSendOnExit", txtKeysToSendOnExit.Text);
                xIni.WriteBoolean("General", "EmuWaitForKeys", chkEmuWaitForKeys.Checked);

                for (int i = 0; i < lvwProcessWait.Items.Count; i++)
                {
                    // The row label becomes the key name, so these keys are the
                    // "Process1".."Process4" names set by ReadConfig.
                    xIni.WriteString("General", lvwProcessWait.Items[i].Text, lvwProcessWait.Items[i].SubItems[1].Text);
                }

                xIni.WriteBoolean("JoyMapping", "JoyMappingEnabled", chkJoyMappingEnabled.Checked);
                
                for (int i = 0; i < lvwJoyMapping.Items.Count; i++)
                {
                    // Each key name is converted back to its integer code, e.g. "A" is written as
                    // "65".
                    xIni.WriteString("JoyMapping", lvwJoyMapping.Items[i].Text, StrToKeyInt(lvwJoyMapping.Items[i].SubItems[1].Text));
                }

                xIni.WriteBoolean("GamePadExit", "MapGamePadExit", chkGamePadExit.Checked);

                for (int i = 0; i < lvwGamePadExit.Items.Count; i++)
                {
                    xIni.WriteString("GamePadExit", lvwGamePadExit.Items[i].Text, lvwGamePadExit.Items[i].SubItems[1].Text);
                }

                xIni.WriteBoolean("MouseMapping", "MouseMappingEnabled", chkMouseMappingEnabled.Checked);
                xIni.WriteInteger("MouseMapping", "MouseSpeed", trkMouseSpeed.Value);

                xIni.WriteBoolean("BlockKeys", "Enabled", chkBlockKeysEnabled.Checked);

                for (int i = 0; i < lvwBlockKeys.Items.Count; i++)
                {
                    xIni.WriteString("BlockKeys", lvwBlockKeys.Items[i].Text, StrToKeyInt(lvwBlockKeys.Items[i].SubItems[1].Text));
                }

                xIni.WriteBoolean("KeyboardReMap", "Enabled", chkKeyboardReMapEnabled.Checked);

                for (int i = 0; i < lvwKeyboardReMap.Items.Count; i++)
                {
                    // Slot numbers come from the row index, e.g. row 0 writes Remap_1_From_VK and
                    // Remap_1_To_VK, so the rows must stay in their loaded order.
                    string xRefFrom = string.Format("Remap_{0}_From_VK", i + 1);
                    string xRefTo = string.Format("Remap_{0}_To_VK", i + 1);

                    xIni.WriteString("KeyboardReMap", xRefFrom, StrToKeyInt(lvwKeyboardReMap.Items[i].Text));
                    xIni.WriteString("KeyboardReMap", xRefTo, StrToKeyInt(lvwKeyboardReMap.Items[i].SubItems[1].Text));
                }

                // Flush is called once, after all sections have been set.
                xIni.Flush();
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, "Save", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
            return true;
        }
        #endregion

        /// <summary>
        /// Reads the SendKeys.txt text embedded in this assembly and shows it in a modal
        /// frmWebBrowser window.
        /// </summary>
        private void picSendKeys_Click(object sender, EventArgs e)
        {
            Assembly xAssembly = Assembly.GetExecutingAssembly();
            // Embedded resource names are prefixed with the assembly name, so the name is built
            // from the running assembly rather than written as a fixed string.
            string xResource = xAssembly.GetName().Name + ".SendKeys.txt";
            

            using (Stream xStream = xAssembly.GetManifestResourceStream(xResource))
            {

                using (TextReader xReader = new StreamReader(xStream))
                {
                    string xData = xReader.ReadToEnd();

                    using (var frm = new frmWebBrowser("SendKeys", xData))
                    {
                        frm.ShowDialog(this);
                    }
                }
            }
        }
        
        #region Main function stuff

        /// <summary>
        /// The dialog starts in Settings.Folders.AdvConfigs with the current file suggested. On
        /// success every control is reloaded from the new file, and edits not yet saved to the old
        /// file are dropped without being written.
        /// </summary>
        private void Open()
        {
            string xFilename;

            if (FileIO.TryOpenFile(this, Settings.Folders.AdvConfigs, Settings.Files.Ini, ".ini", out xFilename))
            {
                // The path is stored before the reload, because ReadConfig reads
                // Settings.Files.Ini.
                Settings.Files.Ini = xFilename;

                UpdateToolStripLabel();
                ReadConfig();
            }
        }

        /// <summary>
        /// The boolean result is not used here; any failure has already been shown by WriteConfig.
        /// </summary>
        private void Save()
        {
            WriteConfig();
        }

       

        private void SaveAs()
        {
            string xFilename;

            if (FileIO.TrySaveFile(this, Settings.Folders.AdvConfigs, Settings.Files.Ini, ".ini", out xFilename))
            {
                // The new path must be set before WriteConfig, which writes to Settings.Files.Ini;
                // from then on the form stays bound to the new file, and the old file is not
                // written.
                Settings.Files.Ini = xFilename;

                UpdateToolStripLabel();
                WriteConfig();
            }
        }

        /// <summary>
        /// Closing raises frmMain_FormClosing, so exiting also saves to the current file.
        /// </summary>
        private void Exit()
        {
            this.Close();
        }

        #endregion

        private void mnuOpen_Click(object sender, EventArgs e)
        {
            Open();
        }

        private void mnuSave_Click(object sender, EventArgs e)
        {
            Save();
        }

        private void mnuSaveAs_Click(object sender, EventArgs e)
        {
            SaveAs();
        }

        private void mnuExit_Click(object sender, EventArgs e)
        {
            Exit();
        }

    }



}
