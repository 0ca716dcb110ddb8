namespace AdvancedConfigEditor
{
    partial class frmMain
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
            this.tabControlMain = new System.Windows.Forms.TabControl();
            this.tabAbout = new System.Windows.Forms.TabPage();
            this.lblAbout = new System.Windows.Forms.Label();
            this.picAbout = new System.Windows.Forms.PictureBox();
            this.tabGeneral = new System.Windows.Forms.TabPage();
            this.grpGeneral = new System.Windows.Forms.GroupBox();
            this.lblWaitForKeys = new System.Windows.Forms.Label();
            this.chkEmuWaitForKeys = new System.Windows.Forms.CheckBox();
            this.line4 = new AdvancedConfigEditor.Line();
            this.lblKeysToSendOnExitInfo = new System.Windows.Forms.Label();
            this.picSendKeys = new System.Windows.Forms.PictureBox();
            this.line3 = new AdvancedConfigEditor.Line();
            this.lblKeysToSendOnExit = new System.Windows.Forms.Label();
            this.txtKeysToSendOnExit = new System.Windows.Forms.TextBox();
            this.line2 = new AdvancedConfigEditor.Line();
            this.lblMapEscape = new System.Windows.Forms.Label();
            this.chkMapEscape = new System.Windows.Forms.CheckBox();
            this.lblEnabled = new System.Windows.Forms.Label();
            this.line1 = new AdvancedConfigEditor.Line();
            this.lblMapBack = new System.Windows.Forms.Label();
            this.chkMapBack = new System.Windows.Forms.CheckBox();
            this.chkEnabled = new System.Windows.Forms.CheckBox();
            this.picGeneral = new System.Windows.Forms.PictureBox();
            this.tabProcessWait = new System.Windows.Forms.TabPage();
            this.grpProcessWait = new System.Windows.Forms.GroupBox();
            this.lvwProcessWait = new AdvancedConfigEditor.ListViewEx(this.components);
            this.colProcessName = new System.Windows.Forms.ColumnHeader();
            this.colProcess = new System.Windows.Forms.ColumnHeader();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.line7 = new AdvancedConfigEditor.Line();
            this.lblProcessWait = new System.Windows.Forms.Label();
            this.picProcessWait = new System.Windows.Forms.PictureBox();
            this.tabJoyMapping = new System.Windows.Forms.TabPage();
            this.grpJoyMapping = new System.Windows.Forms.GroupBox();
            this.lvwJoyMapping = new AdvancedConfigEditor.ListViewEx(this.components);
            this.colName = new System.Windows.Forms.ColumnHeader();
            this.colKey = new System.Windows.Forms.ColumnHeader();
            this.lblJoyMapping = new System.Windows.Forms.Label();
            this.line6 = new AdvancedConfigEditor.Line();
            this.chkJoyMappingEnabled = new System.Windows.Forms.CheckBox();
            this.picJoyMapping = new System.Windows.Forms.PictureBox();
            this.tabGamePadExit = new System.Windows.Forms.TabPage();
            this.grpGamePadExit = new System.Windows.Forms.GroupBox();
            this.lvwGamePadExit = new AdvancedConfigEditor.ListViewEx(this.components);
            this.colGamePadName = new System.Windows.Forms.ColumnHeader();
            this.colGamePadKey = new System.Windows.Forms.ColumnHeader();
            this.lblGamePadExit = new System.Windows.Forms.Label();
            this.line9 = new AdvancedConfigEditor.Line();
            this.chkGamePadExit = new System.Windows.Forms.CheckBox();
            this.picGamePadExit = new System.Windows.Forms.PictureBox();
            this.tabMouseMapping = new System.Windows.Forms.TabPage();
            this.grpMouseMapping = new System.Windows.Forms.GroupBox();
            this.lblFaster = new System.Windows.Forms.Label();
            this.lblSlower = new System.Windows.Forms.Label();
            this.lblMouseSpeed = new System.Windows.Forms.Label();
            this.picRegOnly1 = new System.Windows.Forms.PictureBox();
            this.trkMouseSpeed = new System.Windows.Forms.TrackBar();
            this.lblMouseMapping = new System.Windows.Forms.Label();
            this.line10 = new AdvancedConfigEditor.Line();
            this.chkMouseMappingEnabled = new System.Windows.Forms.CheckBox();
            this.picMouseMapping = new System.Windows.Forms.PictureBox();
            this.tabBlockKeys = new System.Windows.Forms.TabPage();
            this.grpBlockKeys = new System.Windows.Forms.GroupBox();
            this.lvwBlockKeys = new AdvancedConfigEditor.ListViewEx(this.components);
            this.colKeyName = new System.Windows.Forms.ColumnHeader();
            this.colKeyBlock = new System.Windows.Forms.ColumnHeader();
            this.lblBlockKeys = new System.Windows.Forms.Label();
            this.line11 = new AdvancedConfigEditor.Line();
            this.chkBlockKeysEnabled = new System.Windows.Forms.CheckBox();
            this.picBlockKeys = new System.Windows.Forms.PictureBox();
            this.tabKeyboardReMap = new System.Windows.Forms.TabPage();
            this.grpKeyboardReMap = new System.Windows.Forms.GroupBox();
            this.picRegOnly3 = new System.Windows.Forms.PictureBox();
            this.lvwKeyboardReMap = new AdvancedConfigEditor.ListViewEx(this.components);
            this.colFromKey = new System.Windows.Forms.ColumnHeader();
            this.colToKey = new System.Windows.Forms.ColumnHeader();
            this.lblKeyboardReMap = new System.Windows.Forms.Label();
            this.line12 = new AdvancedConfigEditor.Line();
            this.chkKeyboardReMapEnabled = new System.Windows.Forms.CheckBox();
            this.picKeyboardReMap = new System.Windows.Forms.PictureBox();
            this.tabPPJoyKey = new System.Windows.Forms.TabPage();
            this.grpPPJoyKey = new System.Windows.Forms.GroupBox();
            this.picRegOnly4 = new System.Windows.Forms.PictureBox();
            this.lvwPPJoyKey = new AdvancedConfigEditor.ListViewEx(this.components);
            this.colJoyName = new System.Windows.Forms.ColumnHeader();
            this.colKeyJoyName = new System.Windows.Forms.ColumnHeader();
            this.lblPPJoyKey = new System.Windows.Forms.Label();
            this.line14 = new AdvancedConfigEditor.Line();
            this.chkPPJoyKeyEnabled = new System.Windows.Forms.CheckBox();
            this.picPPJoyKey = new System.Windows.Forms.PictureBox();
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.mnuFile = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuOpen = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            this.mnuSave = new System.Windows.Forms.ToolStripMenuItem();
            this.mnuSaveAs = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripSeparator();
            this.mnuExit = new System.Windows.Forms.ToolStripMenuItem();
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
            this.line5 = new AdvancedConfigEditor.Line();
            this.listViewEx1 = new AdvancedConfigEditor.ListViewEx(this.components);
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.line8 = new AdvancedConfigEditor.Line();
            this.line13 = new AdvancedConfigEditor.Line();
            this.picRegOnly2 = new System.Windows.Forms.PictureBox();
            this.tabControlMain.SuspendLayout();
            this.tabAbout.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picAbout)).BeginInit();
            this.tabGeneral.SuspendLayout();
            this.grpGeneral.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picSendKeys)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picGeneral)).BeginInit();
            this.tabProcessWait.SuspendLayout();
            this.grpProcessWait.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picProcessWait)).BeginInit();
            this.tabJoyMapping.SuspendLayout();
            this.grpJoyMapping.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picJoyMapping)).BeginInit();
            this.tabGamePadExit.SuspendLayout();
            this.grpGamePadExit.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picGamePadExit)).BeginInit();
            this.tabMouseMapping.SuspendLayout();
            this.grpMouseMapping.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trkMouseSpeed)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picMouseMapping)).BeginInit();
            this.tabBlockKeys.SuspendLayout();
            this.grpBlockKeys.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picBlockKeys)).BeginInit();
            this.tabKeyboardReMap.SuspendLayout();
            this.grpKeyboardReMap.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picKeyboardReMap)).BeginInit();
            this.tabPPJoyKey.SuspendLayout();
            this.grpPPJoyKey.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picPPJoyKey)).BeginInit();
            this.menuStrip1.SuspendLayout();
            this.statusStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly2)).BeginInit();
            this.SuspendLayout();
            // 
            // tabControlMain
            // 
            this.tabControlMain.Controls.Add(this.tabAbout);
            this.tabControlMain.Controls.Add(this.tabGeneral);
            this.tabControlMain.Controls.Add(this.tabProcessWait);
            this.tabControlMain.Controls.Add(this.tabJoyMapping);
            this.tabControlMain.Controls.Add(this.tabGamePadExit);
            this.tabControlMain.Controls.Add(this.tabMouseMapping);
            this.tabControlMain.Controls.Add(this.tabBlockKeys);
            this.tabControlMain.Controls.Add(this.tabKeyboardReMap);
            this.tabControlMain.Controls.Add(this.tabPPJoyKey);
            this.tabControlMain.Location = new System.Drawing.Point(9, 31);
            this.tabControlMain.Multiline = true;
            this.tabControlMain.Name = "tabControlMain";
            this.tabControlMain.Padding = new System.Drawing.Point(6, 6);
            this.tabControlMain.SelectedIndex = 0;
            this.tabControlMain.Size = new System.Drawing.Size(546, 378);
            this.tabControlMain.TabIndex = 1;
            // 
            // tabAbout
            // 
            this.tabAbout.Controls.Add(this.lblAbout);
            this.tabAbout.Controls.Add(this.picAbout);
            this.tabAbout.ImageIndex = 0;
            this.tabAbout.Location = new System.Drawing.Point(4, 52);
            this.tabAbout.Name = "tabAbout";
            this.tabAbout.Size = new System.Drawing.Size(538, 322);
            this.tabAbout.TabIndex = 0;
            this.tabAbout.Text = "About";
            this.tabAbout.UseVisualStyleBackColor = true;
            // 
            // lblAbout
            // 
            this.lblAbout.BackColor = System.Drawing.SystemColors.Control;
            this.lblAbout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblAbout.Location = new System.Drawing.Point(12, 148);
            this.lblAbout.Name = "lblAbout";
            this.lblAbout.Size = new System.Drawing.Size(511, 161);
            this.lblAbout.TabIndex = 0;
            this.lblAbout.Text = "GameEx Advanced Config Editor [VERSION] - By Alex Morgan\r\n\r\nUSAGE: AdvancedConfigEdi" +
    "tor.exe [FILENAME]";
            this.lblAbout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // picAbout
            // 
            this.picAbout.Image = ((System.Drawing.Image)(resources.GetObject("picAbout.Image")));
            this.picAbout.Location = new System.Drawing.Point(12, 12);
            this.picAbout.Name = "picAbout";
            this.picAbout.Size = new System.Drawing.Size(512, 128);
            this.picAbout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picAbout.TabIndex = 7;
            this.picAbout.TabStop = false;
            // 
            // tabGeneral
            // 
            this.tabGeneral.Controls.Add(this.grpGeneral);
            this.tabGeneral.ImageIndex = 1;
            this.tabGeneral.Location = new System.Drawing.Point(4, 52);
            this.tabGeneral.Name = "tabGeneral";
            this.tabGeneral.Padding = new System.Windows.Forms.Padding(3);
            this.tabGeneral.Size = new System.Drawing.Size(538, 322);
            this.tabGeneral.TabIndex = 0;
            this.tabGeneral.Text = "General";
            this.tabGeneral.UseVisualStyleBackColor = true;
            // 
            // grpGeneral
            // 
            this.grpGeneral.Controls.Add(this.lblWaitForKeys);
            this.grpGeneral.Controls.Add(this.chkEmuWaitForKeys);
            this.grpGeneral.Controls.Add(this.line4);
            this.grpGeneral.Controls.Add(this.lblKeysToSendOnExitInfo);
            this.grpGeneral.Controls.Add(this.picSendKeys);
            this.grpGeneral.Controls.Add(this.line3);
            this.grpGeneral.Controls.Add(this.lblKeysToSendOnExit);
            this.grpGeneral.Controls.Add(this.txtKeysToSendOnExit);
            this.grpGeneral.Controls.Add(this.line2);
            this.grpGeneral.Controls.Add(this.lblMapEscape);
            this.grpGeneral.Controls.Add(this.chkMapEscape);
            this.grpGeneral.Controls.Add(this.lblEnabled);
            this.grpGeneral.Controls.Add(this.line1);
            this.grpGeneral.Controls.Add(this.lblMapBack);
            this.grpGeneral.Controls.Add(this.chkMapBack);
            this.grpGeneral.Controls.Add(this.chkEnabled);
            this.grpGeneral.Controls.Add(this.picGeneral);
            this.grpGeneral.Location = new System.Drawing.Point(6, 6);
            this.grpGeneral.Name = "grpGeneral";
            this.grpGeneral.Size = new System.Drawing.Size(526, 309);
            this.grpGeneral.TabIndex = 0;
            this.grpGeneral.TabStop = false;
            this.grpGeneral.Text = "General";
            // 
            // lblWaitForKeys
            // 
            this.lblWaitForKeys.Location = new System.Drawing.Point(210, 261);
            this.lblWaitForKeys.Name = "lblWaitForKeys";
            this.lblWaitForKeys.Size = new System.Drawing.Size(258, 20);
            this.lblWaitForKeys.TabIndex = 22;
            this.lblWaitForKeys.Text = "Wait for keys to be processed by the emulator";
            // 
            // chkEmuWaitForKeys
            // 
            this.chkEmuWaitForKeys.AutoSize = true;
            this.chkEmuWaitForKeys.Location = new System.Drawing.Point(59, 260);
            this.chkEmuWaitForKeys.Name = "chkEmuWaitForKeys";
            this.chkEmuWaitForKeys.Size = new System.Drawing.Size(92, 17);
            this.chkEmuWaitForKeys.TabIndex = 21;
            this.chkEmuWaitForKeys.Text = "Wait For Keys";
            this.chkEmuWaitForKeys.UseVisualStyleBackColor = true;
            // 
            // line4
            // 
            this.line4.Location = new System.Drawing.Point(59, 242);
            this.line4.Name = "line4";
            this.line4.Size = new System.Drawing.Size(447, 15);
            this.line4.TabIndex = 20;
            // 
            // lblKeysToSendOnExitInfo
            // 
            this.lblKeysToSendOnExitInfo.Location = new System.Drawing.Point(210, 172);
            this.lblKeysToSendOnExitInfo.Name = "lblKeysToSendOnExitInfo";
            this.lblKeysToSendOnExitInfo.Size = new System.Drawing.Size(261, 67);
            this.lblKeysToSendOnExitInfo.TabIndex = 19;
            this.lblKeysToSendOnExitInfo.Text = resources.GetString("lblKeysToSendOnExitInfo.Text");
            // 
            // picSendKeys
            // 
            this.picSendKeys.Cursor = System.Windows.Forms.Cursors.Hand;
            this.picSendKeys.Image = ((System.Drawing.Image)(resources.GetObject("picSendKeys.Image")));
            this.picSendKeys.Location = new System.Drawing.Point(482, 172);
            this.picSendKeys.Name = "picSendKeys";
            this.picSendKeys.Size = new System.Drawing.Size(24, 24);
            this.picSendKeys.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picSendKeys.TabIndex = 18;
            this.picSendKeys.TabStop = false;
            this.picSendKeys.Click += new System.EventHandler(this.picSendKeys_Click);
            // 
            // line3
            // 
            this.line3.Location = new System.Drawing.Point(59, 140);
            this.line3.Name = "line3";
            this.line3.Size = new System.Drawing.Size(447, 15);
            this.line3.TabIndex = 17;
            // 
            // lblKeysToSendOnExit
            // 
            this.lblKeysToSendOnExit.AutoSize = true;
            this.lblKeysToSendOnExit.Location = new System.Drawing.Point(56, 156);
            this.lblKeysToSendOnExit.Name = "lblKeysToSendOnExit";
            this.lblKeysToSendOnExit.Size = new System.Drawing.Size(114, 13);
            this.lblKeysToSendOnExit.TabIndex = 15;
            this.lblKeysToSendOnExit.Text = "Keys To Send On Exit:";
            // 
            // txtKeysToSendOnExit
            // 
            this.txtKeysToSendOnExit.Location = new System.Drawing.Point(59, 172);
            this.txtKeysToSendOnExit.Name = "txtKeysToSendOnExit";
            this.txtKeysToSendOnExit.Size = new System.Drawing.Size(145, 20);
            this.txtKeysToSendOnExit.TabIndex = 16;
            // 
            // line2
            // 
            this.line2.Location = new System.Drawing.Point(59, 99);
            this.line2.Name = "line2";
            this.line2.Size = new System.Drawing.Size(447, 15);
            this.line2.TabIndex = 14;
            // 
            // lblMapEscape
            // 
            this.lblMapEscape.Location = new System.Drawing.Point(213, 119);
            this.lblMapEscape.Name = "lblMapEscape";
            this.lblMapEscape.Size = new System.Drawing.Size(258, 20);
            this.lblMapEscape.TabIndex = 13;
            this.lblMapEscape.Text = "Make Escape key close emulator process";
            // 
            // chkMapEscape
            // 
            this.chkMapEscape.AutoSize = true;
            this.chkMapEscape.Location = new System.Drawing.Point(59, 118);
            this.chkMapEscape.Name = "chkMapEscape";
            this.chkMapEscape.Size = new System.Drawing.Size(86, 17);
            this.chkMapEscape.TabIndex = 12;
            this.chkMapEscape.Text = "Map Escape";
            this.chkMapEscape.UseVisualStyleBackColor = true;
            // 
            // lblEnabled
            // 
            this.lblEnabled.Location = new System.Drawing.Point(213, 29);
            this.lblEnabled.Name = "lblEnabled";
            this.lblEnabled.Size = new System.Drawing.Size(258, 16);
            this.lblEnabled.TabIndex = 11;
            this.lblEnabled.Text = "Enable Advanced Config";
            // 
            // line1
            // 
            this.line1.Location = new System.Drawing.Point(59, 47);
            this.line1.Name = "line1";
            this.line1.Size = new System.Drawing.Size(447, 15);
            this.line1.TabIndex = 10;
            // 
            // lblMapBack
            // 
            this.lblMapBack.Location = new System.Drawing.Point(213, 67);
            this.lblMapBack.Name = "lblMapBack";
            this.lblMapBack.Size = new System.Drawing.Size(258, 32);
            this.lblMapBack.TabIndex = 9;
            this.lblMapBack.Text = "Make MCE Back button and X-ARCADE Escape and SlikStik Escape to close emulator pro" +
    "cess";
            // 
            // chkMapBack
            // 
            this.chkMapBack.AutoSize = true;
            this.chkMapBack.Location = new System.Drawing.Point(59, 66);
            this.chkMapBack.Name = "chkMapBack";
            this.chkMapBack.Size = new System.Drawing.Size(75, 17);
            this.chkMapBack.TabIndex = 8;
            this.chkMapBack.Text = "Map Back";
            this.chkMapBack.UseVisualStyleBackColor = true;
            // 
            // chkEnabled
            // 
            this.chkEnabled.AutoSize = true;
            this.chkEnabled.Location = new System.Drawing.Point(59, 28);
            this.chkEnabled.Name = "chkEnabled";
            this.chkEnabled.Size = new System.Drawing.Size(65, 17);
            this.chkEnabled.TabIndex = 7;
            this.chkEnabled.Text = "Enabled";
            this.chkEnabled.UseVisualStyleBackColor = true;
            // 
            // picGeneral
            // 
            this.picGeneral.Image = ((System.Drawing.Image)(resources.GetObject("picGeneral.Image")));
            this.picGeneral.Location = new System.Drawing.Point(17, 28);
            this.picGeneral.Name = "picGeneral";
            this.picGeneral.Size = new System.Drawing.Size(32, 32);
            this.picGeneral.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picGeneral.TabIndex = 6;
            this.picGeneral.TabStop = false;
            // 
            // tabProcessWait
            // 
            this.tabProcessWait.Controls.Add(this.grpProcessWait);
            this.tabProcessWait.ImageIndex = 2;
            this.tabProcessWait.Location = new System.Drawing.Point(4, 52);
            this.tabProcessWait.Name = "tabProcessWait";
            this.tabProcessWait.Padding = new System.Windows.Forms.Padding(3);
            this.tabProcessWait.Size = new System.Drawing.Size(538, 322);
            this.tabProcessWait.TabIndex = 0;
            this.tabProcessWait.Text = "Process Wait";
            this.tabProcessWait.UseVisualStyleBackColor = true;
            // 
            // grpProcessWait
            // 
            this.grpProcessWait.Controls.Add(this.lvwProcessWait);
            this.grpProcessWait.Controls.Add(this.line7);
            this.grpProcessWait.Controls.Add(this.lblProcessWait);
            this.grpProcessWait.Controls.Add(this.picProcessWait);
            this.grpProcessWait.Location = new System.Drawing.Point(6, 6);
            this.grpProcessWait.Name = "grpProcessWait";
            this.grpProcessWait.Size = new System.Drawing.Size(526, 309);
            this.grpProcessWait.TabIndex = 1;
            this.grpProcessWait.TabStop = false;
            this.grpProcessWait.Text = "Process Wait";
            // 
            // lvwProcessWait
            // 
            this.lvwProcessWait.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colProcessName,
            this.colProcess});
            this.lvwProcessWait.DoubleClickDoesCheck = false;
            this.lvwProcessWait.FullRowSelect = true;
            this.lvwProcessWait.GridLines = true;
            this.lvwProcessWait.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvwProcessWait.HideSelection = false;
            this.lvwProcessWait.Location = new System.Drawing.Point(59, 111);
            this.lvwProcessWait.Name = "lvwProcessWait";
            this.lvwProcessWait.Size = new System.Drawing.Size(447, 182);
            this.lvwProcessWait.SmallImageList = this.imageList1;
            this.lvwProcessWait.TabIndex = 37;
            this.lvwProcessWait.UseCompatibleStateImageBehavior = false;
            this.lvwProcessWait.View = System.Windows.Forms.View.Details;
            // 
            // colProcessName
            // 
            this.colProcessName.Text = "Name";
            this.colProcessName.Width = 170;
            // 
            // colProcess
            // 
            this.colProcess.Text = "Process";
            this.colProcess.Width = 192;
            // 
            // imageList1
            // 
            this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.imageList1.ImageSize = new System.Drawing.Size(18, 18);
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // line7
            // 
            this.line7.Location = new System.Drawing.Point(59, 90);
            this.line7.Name = "line7";
            this.line7.Size = new System.Drawing.Size(447, 15);
            this.line7.TabIndex = 14;
            // 
            // lblProcessWait
            // 
            this.lblProcessWait.Location = new System.Drawing.Point(59, 29);
            this.lblProcessWait.Name = "lblProcessWait";
            this.lblProcessWait.Size = new System.Drawing.Size(412, 31);
            this.lblProcessWait.TabIndex = 11;
            this.lblProcessWait.Text = "Additional processes to wait to exit or close on exit. Dont include the .exe. Lea" +
    "ve blank not to use.";
            // 
            // picProcessWait
            // 
            this.picProcessWait.Image = ((System.Drawing.Image)(resources.GetObject("picProcessWait.Image")));
            this.picProcessWait.Location = new System.Drawing.Point(17, 28);
            this.picProcessWait.Name = "picProcessWait";
            this.picProcessWait.Size = new System.Drawing.Size(32, 32);
            this.picProcessWait.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picProcessWait.TabIndex = 6;
            this.picProcessWait.TabStop = false;
            // 
            // tabJoyMapping
            // 
            this.tabJoyMapping.Controls.Add(this.grpJoyMapping);
            this.tabJoyMapping.ImageIndex = 5;
            this.tabJoyMapping.Location = new System.Drawing.Point(4, 52);
            this.tabJoyMapping.Name = "tabJoyMapping";
            this.tabJoyMapping.Size = new System.Drawing.Size(538, 322);
            this.tabJoyMapping.TabIndex = 0;
            this.tabJoyMapping.Text = "Joy Mapping";
            this.tabJoyMapping.UseVisualStyleBackColor = true;
            // 
            // grpJoyMapping
            // 
            this.grpJoyMapping.Controls.Add(this.lvwJoyMapping);
            this.grpJoyMapping.Controls.Add(this.lblJoyMapping);
            this.grpJoyMapping.Controls.Add(this.line6);
            this.grpJoyMapping.Controls.Add(this.chkJoyMappingEnabled);
            this.grpJoyMapping.Controls.Add(this.picJoyMapping);
            this.grpJoyMapping.Location = new System.Drawing.Point(6, 6);
            this.grpJoyMapping.Name = "grpJoyMapping";
            this.grpJoyMapping.Size = new System.Drawing.Size(526, 309);
            this.grpJoyMapping.TabIndex = 2;
            this.grpJoyMapping.TabStop = false;
            this.grpJoyMapping.Text = "Joy Mapping";
            // 
            // lvwJoyMapping
            // 
            this.lvwJoyMapping.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colName,
            this.colKey});
            this.lvwJoyMapping.DoubleClickDoesCheck = false;
            this.lvwJoyMapping.FullRowSelect = true;
            this.lvwJoyMapping.GridLines = true;
            this.lvwJoyMapping.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvwJoyMapping.HideSelection = false;
            this.lvwJoyMapping.Location = new System.Drawing.Point(59, 111);
            this.lvwJoyMapping.Name = "lvwJoyMapping";
            this.lvwJoyMapping.Size = new System.Drawing.Size(447, 182);
            this.lvwJoyMapping.SmallImageList = this.imageList1;
            this.lvwJoyMapping.TabIndex = 36;
            this.lvwJoyMapping.UseCompatibleStateImageBehavior = false;
            this.lvwJoyMapping.View = System.Windows.Forms.View.Details;
            // 
            // colName
            // 
            this.colName.Text = "Name";
            this.colName.Width = 170;
            // 
            // colKey
            // 
            this.colKey.Text = "Key";
            this.colKey.Width = 192;
            // 
            // lblJoyMapping
            // 
            this.lblJoyMapping.Location = new System.Drawing.Point(213, 29);
            this.lblJoyMapping.Name = "lblJoyMapping";
            this.lblJoyMapping.Size = new System.Drawing.Size(258, 48);
            this.lblJoyMapping.TabIndex = 35;
            this.lblJoyMapping.Text = "For mapping a GamePad to keys. Specify a virtual key code to send when the specif" +
    "ic joystick control is pressed.";
            // 
            // line6
            // 
            this.line6.Location = new System.Drawing.Point(59, 90);
            this.line6.Name = "line6";
            this.line6.Size = new System.Drawing.Size(447, 15);
            this.line6.TabIndex = 34;
            // 
            // chkJoyMappingEnabled
            // 
            this.chkJoyMappingEnabled.AutoSize = true;
            this.chkJoyMappingEnabled.Location = new System.Drawing.Point(59, 28);
            this.chkJoyMappingEnabled.Name = "chkJoyMappingEnabled";
            this.chkJoyMappingEnabled.Size = new System.Drawing.Size(65, 17);
            this.chkJoyMappingEnabled.TabIndex = 33;
            this.chkJoyMappingEnabled.Text = "Enabled";
            this.chkJoyMappingEnabled.UseVisualStyleBackColor = true;
            // 
            // picJoyMapping
            // 
            this.picJoyMapping.Image = ((System.Drawing.Image)(resources.GetObject("picJoyMapping.Image")));
            this.picJoyMapping.Location = new System.Drawing.Point(17, 28);
            this.picJoyMapping.Name = "picJoyMapping";
            this.picJoyMapping.Size = new System.Drawing.Size(32, 32);
            this.picJoyMapping.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picJoyMapping.TabIndex = 6;
            this.picJoyMapping.TabStop = false;
            // 
            // tabGamePadExit
            // 
            this.tabGamePadExit.Controls.Add(this.grpGamePadExit);
            this.tabGamePadExit.ImageIndex = 6;
            this.tabGamePadExit.Location = new System.Drawing.Point(4, 52);
            this.tabGamePadExit.Name = "tabGamePadExit";
            this.tabGamePadExit.Size = new System.Drawing.Size(538, 322);
            this.tabGamePadExit.TabIndex = 6;
            this.tabGamePadExit.Text = "Game Pad Exit";
            this.tabGamePadExit.UseVisualStyleBackColor = true;
            // 
            // grpGamePadExit
            // 
            this.grpGamePadExit.Controls.Add(this.lvwGamePadExit);
            this.grpGamePadExit.Controls.Add(this.lblGamePadExit);
            this.grpGamePadExit.Controls.Add(this.line9);
            this.grpGamePadExit.Controls.Add(this.chkGamePadExit);
            this.grpGamePadExit.Controls.Add(this.picGamePadExit);
            this.grpGamePadExit.Location = new System.Drawing.Point(6, 6);
            this.grpGamePadExit.Name = "grpGamePadExit";
            this.grpGamePadExit.Size = new System.Drawing.Size(526, 309);
            this.grpGamePadExit.TabIndex = 3;
            this.grpGamePadExit.TabStop = false;
            this.grpGamePadExit.Text = "Game Pad Exit";
            // 
            // lvwGamePadExit
            // 
            this.lvwGamePadExit.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colGamePadName,
            this.colGamePadKey});
            this.lvwGamePadExit.DoubleClickDoesCheck = false;
            this.lvwGamePadExit.FullRowSelect = true;
            this.lvwGamePadExit.GridLines = true;
            this.lvwGamePadExit.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvwGamePadExit.HideSelection = false;
            this.lvwGamePadExit.Location = new System.Drawing.Point(59, 111);
            this.lvwGamePadExit.Name = "lvwGamePadExit";
            this.lvwGamePadExit.Size = new System.Drawing.Size(447, 182);
            this.lvwGamePadExit.SmallImageList = this.imageList1;
            this.lvwGamePadExit.TabIndex = 36;
            this.lvwGamePadExit.UseCompatibleStateImageBehavior = false;
            this.lvwGamePadExit.View = System.Windows.Forms.View.Details;
            // 
            // colGamePadName
            // 
            this.colGamePadName.Text = "Name";
            this.colGamePadName.Width = 170;
            // 
            // colGamePadKey
            // 
            this.colGamePadKey.Text = "Key";
            this.colGamePadKey.Width = 192;
            // 
            // lblGamePadExit
            // 
            this.lblGamePadExit.Location = new System.Drawing.Point(213, 29);
            this.lblGamePadExit.Name = "lblGamePadExit";
            this.lblGamePadExit.Size = new System.Drawing.Size(258, 55);
            this.lblGamePadExit.TabIndex = 35;
            this.lblGamePadExit.Text = "Map Gamepad controls to exit and make controls exit process. Flag the controls th" +
    "at exit a game by placing True next to each control. To not use the control as p" +
    "art of the combination use a 0.";
            // 
            // line9
            // 
            this.line9.Location = new System.Drawing.Point(59, 90);
            this.line9.Name = "line9";
            this.line9.Size = new System.Drawing.Size(447, 15);
            this.line9.TabIndex = 34;
            // 
            // chkGamePadExit
            // 
            this.chkGamePadExit.AutoSize = true;
            this.chkGamePadExit.Location = new System.Drawing.Point(59, 28);
            this.chkGamePadExit.Name = "chkGamePadExit";
            this.chkGamePadExit.Size = new System.Drawing.Size(65, 17);
            this.chkGamePadExit.TabIndex = 33;
            this.chkGamePadExit.Text = "Enabled";
            this.chkGamePadExit.UseVisualStyleBackColor = true;
            // 
            // picGamePadExit
            // 
            this.picGamePadExit.Image = ((System.Drawing.Image)(resources.GetObject("picGamePadExit.Image")));
            this.picGamePadExit.Location = new System.Drawing.Point(17, 28);
            this.picGamePadExit.Name = "picGamePadExit";
            this.picGamePadExit.Size = new System.Drawing.Size(32, 32);
            this.picGamePadExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picGamePadExit.TabIndex = 6;
            this.picGamePadExit.TabStop = false;
            // 
            // tabMouseMapping
            // 
            this.tabMouseMapping.Controls.Add(this.grpMouseMapping);
            this.tabMouseMapping.ImageIndex = 7;
            this.tabMouseMapping.Location = new System.Drawing.Point(4, 52);
            this.tabMouseMapping.Name = "tabMouseMapping";
            this.tabMouseMapping.Size = new System.Drawing.Size(538, 322);
            this.tabMouseMapping.TabIndex = 5;
            this.tabMouseMapping.Text = "Mouse Mapping";
            this.tabMouseMapping.UseVisualStyleBackColor = true;
            // 
            // grpMouseMapping
            // 
            this.grpMouseMapping.Controls.Add(this.lblFaster);
            this.grpMouseMapping.Controls.Add(this.lblSlower);
            this.grpMouseMapping.Controls.Add(this.lblMouseSpeed);
            this.grpMouseMapping.Controls.Add(this.picRegOnly1);
            this.grpMouseMapping.Controls.Add(this.trkMouseSpeed);
            this.grpMouseMapping.Controls.Add(this.lblMouseMapping);
            this.grpMouseMapping.Controls.Add(this.line10);
            this.grpMouseMapping.Controls.Add(this.chkMouseMappingEnabled);
            this.grpMouseMapping.Controls.Add(this.picMouseMapping);
            this.grpMouseMapping.Location = new System.Drawing.Point(6, 6);
            this.grpMouseMapping.Name = "grpMouseMapping";
            this.grpMouseMapping.Size = new System.Drawing.Size(526, 309);
            this.grpMouseMapping.TabIndex = 4;
            this.grpMouseMapping.TabStop = false;
            this.grpMouseMapping.Text = "Mouse Mapping";
            // 
            // lblFaster
            // 
            this.lblFaster.AutoSize = true;
            this.lblFaster.Location = new System.Drawing.Point(470, 251);
            this.lblFaster.Name = "lblFaster";
            this.lblFaster.Size = new System.Drawing.Size(36, 13);
            this.lblFaster.TabIndex = 40;
            this.lblFaster.Text = "Faster";
            // 
            // lblSlower
            // 
            this.lblSlower.AutoSize = true;
            this.lblSlower.Location = new System.Drawing.Point(56, 251);
            this.lblSlower.Name = "lblSlower";
            this.lblSlower.Size = new System.Drawing.Size(39, 13);
            this.lblSlower.TabIndex = 39;
            this.lblSlower.Text = "Slower";
            // 
            // lblMouseSpeed
            // 
            this.lblMouseSpeed.AutoSize = true;
            this.lblMouseSpeed.Location = new System.Drawing.Point(56, 184);
            this.lblMouseSpeed.Name = "lblMouseSpeed";
            this.lblMouseSpeed.Size = new System.Drawing.Size(76, 13);
            this.lblMouseSpeed.TabIndex = 38;
            this.lblMouseSpeed.Text = "Mouse Speed:";
            // 
            // picRegOnly1
            // 
            this.picRegOnly1.Image = ((System.Drawing.Image)(resources.GetObject("picRegOnly1.Image")));
            this.picRegOnly1.Location = new System.Drawing.Point(482, 28);
            this.picRegOnly1.Name = "picRegOnly1";
            this.picRegOnly1.Size = new System.Drawing.Size(24, 24);
            this.picRegOnly1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picRegOnly1.TabIndex = 37;
            this.picRegOnly1.TabStop = false;
            // 
            // trkMouseSpeed
            // 
            this.trkMouseSpeed.Location = new System.Drawing.Point(59, 203);
            this.trkMouseSpeed.Maximum = 20;
            this.trkMouseSpeed.Name = "trkMouseSpeed";
            this.trkMouseSpeed.Size = new System.Drawing.Size(447, 45);
            this.trkMouseSpeed.TabIndex = 36;
            // 
            // lblMouseMapping
            // 
            this.lblMouseMapping.Location = new System.Drawing.Point(213, 29);
            this.lblMouseMapping.Name = "lblMouseMapping";
            this.lblMouseMapping.Size = new System.Drawing.Size(258, 116);
            this.lblMouseMapping.TabIndex = 35;
            this.lblMouseMapping.Text = resources.GetString("lblMouseMapping.Text");
            // 
            // line10
            // 
            this.line10.Location = new System.Drawing.Point(59, 152);
            this.line10.Name = "line10";
            this.line10.Size = new System.Drawing.Size(447, 15);
            this.line10.TabIndex = 34;
            // 
            // chkMouseMappingEnabled
            // 
            this.chkMouseMappingEnabled.AutoSize = true;
            this.chkMouseMappingEnabled.Location = new System.Drawing.Point(59, 28);
            this.chkMouseMappingEnabled.Name = "chkMouseMappingEnabled";
            this.chkMouseMappingEnabled.Size = new System.Drawing.Size(65, 17);
            this.chkMouseMappingEnabled.TabIndex = 33;
            this.chkMouseMappingEnabled.Text = "Enabled";
            this.chkMouseMappingEnabled.UseVisualStyleBackColor = true;
            // 
            // picMouseMapping
            // 
            this.picMouseMapping.Image = ((System.Drawing.Image)(resources.GetObject("picMouseMapping.Image")));
            this.picMouseMapping.Location = new System.Drawing.Point(17, 28);
            this.picMouseMapping.Name = "picMouseMapping";
            this.picMouseMapping.Size = new System.Drawing.Size(32, 32);
            this.picMouseMapping.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picMouseMapping.TabIndex = 6;
            this.picMouseMapping.TabStop = false;
            // 
            // tabBlockKeys
            // 
            this.tabBlockKeys.Controls.Add(this.grpBlockKeys);
            this.tabBlockKeys.Location = new System.Drawing.Point(4, 52);
            this.tabBlockKeys.Name = "tabBlockKeys";
            this.tabBlockKeys.Size = new System.Drawing.Size(538, 322);
            this.tabBlockKeys.TabIndex = 7;
            this.tabBlockKeys.Text = "Block Keys";
            this.tabBlockKeys.UseVisualStyleBackColor = true;
            // 
            // grpBlockKeys
            // 
            this.grpBlockKeys.Controls.Add(this.picRegOnly2);
            this.grpBlockKeys.Controls.Add(this.lvwBlockKeys);
            this.grpBlockKeys.Controls.Add(this.lblBlockKeys);
            this.grpBlockKeys.Controls.Add(this.line11);
            this.grpBlockKeys.Controls.Add(this.chkBlockKeysEnabled);
            this.grpBlockKeys.Controls.Add(this.picBlockKeys);
            this.grpBlockKeys.Location = new System.Drawing.Point(6, 6);
            this.grpBlockKeys.Name = "grpBlockKeys";
            this.grpBlockKeys.Size = new System.Drawing.Size(526, 309);
            this.grpBlockKeys.TabIndex = 4;
            this.grpBlockKeys.TabStop = false;
            this.grpBlockKeys.Text = "Block Keys / Mouse Buttons";
            // 
            // lvwBlockKeys
            // 
            this.lvwBlockKeys.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colKeyName,
            this.colKeyBlock});
            this.lvwBlockKeys.DoubleClickDoesCheck = false;
            this.lvwBlockKeys.FullRowSelect = true;
            this.lvwBlockKeys.GridLines = true;
            this.lvwBlockKeys.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvwBlockKeys.HideSelection = false;
            this.lvwBlockKeys.Location = new System.Drawing.Point(59, 111);
            this.lvwBlockKeys.Name = "lvwBlockKeys";
            this.lvwBlockKeys.Size = new System.Drawing.Size(447, 182);
            this.lvwBlockKeys.SmallImageList = this.imageList1;
            this.lvwBlockKeys.TabIndex = 36;
            this.lvwBlockKeys.UseCompatibleStateImageBehavior = false;
            this.lvwBlockKeys.View = System.Windows.Forms.View.Details;
            // 
            // colKeyName
            // 
            this.colKeyName.Text = "Name";
            this.colKeyName.Width = 170;
            // 
            // colKeyBlock
            // 
            this.colKeyBlock.Text = "Key";
            this.colKeyBlock.Width = 192;
            // 
            // lblBlockKeys
            // 
            this.lblBlockKeys.Location = new System.Drawing.Point(213, 29);
            this.lblBlockKeys.Name = "lblBlockKeys";
            this.lblBlockKeys.Size = new System.Drawing.Size(258, 31);
            this.lblBlockKeys.TabIndex = 35;
            this.lblBlockKeys.Text = "Use this section to disable and block key presses and mouse clicks. Registered o" +
    "nly feature.";
            // 
            // line11
            // 
            this.line11.Location = new System.Drawing.Point(59, 90);
            this.line11.Name = "line11";
            this.line11.Size = new System.Drawing.Size(447, 15);
            this.line11.TabIndex = 34;
            // 
            // chkBlockKeysEnabled
            // 
            this.chkBlockKeysEnabled.AutoSize = true;
            this.chkBlockKeysEnabled.Location = new System.Drawing.Point(59, 28);
            this.chkBlockKeysEnabled.Name = "chkBlockKeysEnabled";
            this.chkBlockKeysEnabled.Size = new System.Drawing.Size(65, 17);
            this.chkBlockKeysEnabled.TabIndex = 33;
            this.chkBlockKeysEnabled.Text = "Enabled";
            this.chkBlockKeysEnabled.UseVisualStyleBackColor = true;
            // 
            // picBlockKeys
            // 
            this.picBlockKeys.Image = ((System.Drawing.Image)(resources.GetObject("picBlockKeys.Image")));
            this.picBlockKeys.Location = new System.Drawing.Point(17, 28);
            this.picBlockKeys.Name = "picBlockKeys";
            this.picBlockKeys.Size = new System.Drawing.Size(32, 32);
            this.picBlockKeys.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picBlockKeys.TabIndex = 6;
            this.picBlockKeys.TabStop = false;
            // 
            // tabKeyboardReMap
            // 
            this.tabKeyboardReMap.Controls.Add(this.grpKeyboardReMap);
            this.tabKeyboardReMap.Location = new System.Drawing.Point(4, 52);
            this.tabKeyboardReMap.Name = "tabKeyboardReMap";
            this.tabKeyboardReMap.Size = new System.Drawing.Size(538, 322);
            this.tabKeyboardReMap.TabIndex = 8;
            this.tabKeyboardReMap.Text = "Keyboard ReMap";
            this.tabKeyboardReMap.UseVisualStyleBackColor = true;
            // 
            // grpKeyboardReMap
            // 
            this.grpKeyboardReMap.Controls.Add(this.picRegOnly3);
            this.grpKeyboardReMap.Controls.Add(this.lvwKeyboardReMap);
            this.grpKeyboardReMap.Controls.Add(this.lblKeyboardReMap);
            this.grpKeyboardReMap.Controls.Add(this.line12);
            this.grpKeyboardReMap.Controls.Add(this.chkKeyboardReMapEnabled);
            this.grpKeyboardReMap.Controls.Add(this.picKeyboardReMap);
            this.grpKeyboardReMap.Location = new System.Drawing.Point(6, 6);
            this.grpKeyboardReMap.Name = "grpKeyboardReMap";
            this.grpKeyboardReMap.Size = new System.Drawing.Size(526, 309);
            this.grpKeyboardReMap.TabIndex = 4;
            this.grpKeyboardReMap.TabStop = false;
            this.grpKeyboardReMap.Text = "Keyboard ReMap";
            // 
            // picRegOnly3
            // 
            this.picRegOnly3.Image = ((System.Drawing.Image)(resources.GetObject("picRegOnly3.Image")));
            this.picRegOnly3.Location = new System.Drawing.Point(482, 28);
            this.picRegOnly3.Name = "picRegOnly3";
            this.picRegOnly3.Size = new System.Drawing.Size(24, 24);
            this.picRegOnly3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picRegOnly3.TabIndex = 38;
            this.picRegOnly3.TabStop = false;
            // 
            // lvwKeyboardReMap
            // 
            this.lvwKeyboardReMap.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colFromKey,
            this.colToKey});
            this.lvwKeyboardReMap.DoubleClickDoesCheck = false;
            this.lvwKeyboardReMap.FullRowSelect = true;
            this.lvwKeyboardReMap.GridLines = true;
            this.lvwKeyboardReMap.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvwKeyboardReMap.HideSelection = false;
            this.lvwKeyboardReMap.Location = new System.Drawing.Point(59, 111);
            this.lvwKeyboardReMap.Name = "lvwKeyboardReMap";
            this.lvwKeyboardReMap.Size = new System.Drawing.Size(447, 182);
            this.lvwKeyboardReMap.SmallImageList = this.imageList1;
            this.lvwKeyboardReMap.TabIndex = 36;
            this.lvwKeyboardReMap.UseCompatibleStateImageBehavior = false;
            this.lvwKeyboardReMap.View = System.Windows.Forms.View.Details;
            // 
            // colFromKey
            // 
            this.colFromKey.Text = "From Key";
            this.colFromKey.Width = 170;
            // 
            // colToKey
            // 
            this.colToKey.Text = "To Key";
            this.colToKey.Width = 192;
            // 
            // lblKeyboardReMap
            // 
            this.lblKeyboardReMap.Location = new System.Drawing.Point(213, 29);
            this.lblKeyboardReMap.Name = "lblKeyboardReMap";
            this.lblKeyboardReMap.Size = new System.Drawing.Size(258, 48);
            this.lblKeyboardReMap.TabIndex = 35;
            this.lblKeyboardReMap.Text = "Remap keys for the emulator. Specify from the from key, which is the key you wish" +
    " to replace the to key. Registered version feature.";
            // 
            // line12
            // 
            this.line12.Location = new System.Drawing.Point(59, 90);
            this.line12.Name = "line12";
            this.line12.Size = new System.Drawing.Size(447, 15);
            this.line12.TabIndex = 34;
            // 
            // chkKeyboardReMapEnabled
            // 
            this.chkKeyboardReMapEnabled.AutoSize = true;
            this.chkKeyboardReMapEnabled.Location = new System.Drawing.Point(59, 28);
            this.chkKeyboardReMapEnabled.Name = "chkKeyboardReMapEnabled";
            this.chkKeyboardReMapEnabled.Size = new System.Drawing.Size(65, 17);
            this.chkKeyboardReMapEnabled.TabIndex = 33;
            this.chkKeyboardReMapEnabled.Text = "Enabled";
            this.chkKeyboardReMapEnabled.UseVisualStyleBackColor = true;
            // 
            // picKeyboardReMap
            // 
            this.picKeyboardReMap.Image = ((System.Drawing.Image)(resources.GetObject("picKeyboardReMap.Image")));
            this.picKeyboardReMap.Location = new System.Drawing.Point(17, 28);
            this.picKeyboardReMap.Name = "picKeyboardReMap";
            this.picKeyboardReMap.Size = new System.Drawing.Size(32, 32);
            this.picKeyboardReMap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picKeyboardReMap.TabIndex = 6;
            this.picKeyboardReMap.TabStop = false;
            // 
            // tabPPJoyKey
            // 
            this.tabPPJoyKey.Controls.Add(this.grpPPJoyKey);
            this.tabPPJoyKey.Location = new System.Drawing.Point(4, 52);
            this.tabPPJoyKey.Name = "tabPPJoyKey";
            this.tabPPJoyKey.Size = new System.Drawing.Size(538, 322);
            this.tabPPJoyKey.TabIndex = 9;
            this.tabPPJoyKey.Text = "PPJoy Key";
            this.tabPPJoyKey.UseVisualStyleBackColor = true;
            // 
            // grpPPJoyKey
            // 
            this.grpPPJoyKey.Controls.Add(this.picRegOnly4);
            this.grpPPJoyKey.Controls.Add(this.lvwPPJoyKey);
            this.grpPPJoyKey.Controls.Add(this.lblPPJoyKey);
            this.grpPPJoyKey.Controls.Add(this.line14);
            this.grpPPJoyKey.Controls.Add(this.chkPPJoyKeyEnabled);
            this.grpPPJoyKey.Controls.Add(this.picPPJoyKey);
            this.grpPPJoyKey.Location = new System.Drawing.Point(6, 6);
            this.grpPPJoyKey.Name = "grpPPJoyKey";
            this.grpPPJoyKey.Size = new System.Drawing.Size(526, 309);
            this.grpPPJoyKey.TabIndex = 5;
            this.grpPPJoyKey.TabStop = false;
            this.grpPPJoyKey.Text = "PPJoy Key";
            // 
            // picRegOnly4
            // 
            this.picRegOnly4.Image = ((System.Drawing.Image)(resources.GetObject("picRegOnly4.Image")));
            this.picRegOnly4.Location = new System.Drawing.Point(482, 28);
            this.picRegOnly4.Name = "picRegOnly4";
            this.picRegOnly4.Size = new System.Drawing.Size(24, 24);
            this.picRegOnly4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picRegOnly4.TabIndex = 38;
            this.picRegOnly4.TabStop = false;
            // 
            // lvwPPJoyKey
            // 
            this.lvwPPJoyKey.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.colJoyName,
            this.colKeyJoyName});
            this.lvwPPJoyKey.DoubleClickDoesCheck = false;
            this.lvwPPJoyKey.FullRowSelect = true;
            this.lvwPPJoyKey.GridLines = true;
            this.lvwPPJoyKey.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvwPPJoyKey.HideSelection = false;
            this.lvwPPJoyKey.Location = new System.Drawing.Point(59, 111);
            this.lvwPPJoyKey.Name = "lvwPPJoyKey";
            this.lvwPPJoyKey.Size = new System.Drawing.Size(447, 182);
            this.lvwPPJoyKey.SmallImageList = this.imageList1;
            this.lvwPPJoyKey.TabIndex = 36;
            this.lvwPPJoyKey.UseCompatibleStateImageBehavior = false;
            this.lvwPPJoyKey.View = System.Windows.Forms.View.Details;
            // 
            // colJoyName
            // 
            this.colJoyName.Text = "JoyCode";
            this.colJoyName.Width = 170;
            // 
            // colKeyJoyName
            // 
            this.colKeyJoyName.Text = "Key";
            this.colKeyJoyName.Width = 192;
            // 
            // lblPPJoyKey
            // 
            this.lblPPJoyKey.Location = new System.Drawing.Point(213, 29);
            this.lblPPJoyKey.Name = "lblPPJoyKey";
            this.lblPPJoyKey.Size = new System.Drawing.Size(258, 48);
            this.lblPPJoyKey.TabIndex = 35;
            this.lblPPJoyKey.Text = "Map keys to virtual joysticks using PPJoy.\r\nRegistered version feature.";
            // 
            // line14
            // 
            this.line14.Location = new System.Drawing.Point(59, 90);
            this.line14.Name = "line14";
            this.line14.Size = new System.Drawing.Size(447, 15);
            this.line14.TabIndex = 34;
            // 
            // chkPPJoyKeyEnabled
            // 
            this.chkPPJoyKeyEnabled.AutoSize = true;
            this.chkPPJoyKeyEnabled.Location = new System.Drawing.Point(59, 28);
            this.chkPPJoyKeyEnabled.Name = "chkPPJoyKeyEnabled";
            this.chkPPJoyKeyEnabled.Size = new System.Drawing.Size(65, 17);
            this.chkPPJoyKeyEnabled.TabIndex = 33;
            this.chkPPJoyKeyEnabled.Text = "Enabled";
            this.chkPPJoyKeyEnabled.UseVisualStyleBackColor = true;
            // 
            // picPPJoyKey
            // 
            this.picPPJoyKey.Image = ((System.Drawing.Image)(resources.GetObject("picPPJoyKey.Image")));
            this.picPPJoyKey.Location = new System.Drawing.Point(17, 28);
            this.picPPJoyKey.Name = "picPPJoyKey";
            this.picPPJoyKey.Size = new System.Drawing.Size(32, 32);
            this.picPPJoyKey.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picPPJoyKey.TabIndex = 6;
            this.picPPJoyKey.TabStop = false;
            // 
            // menuStrip1
            // 
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuFile});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(565, 24);
            this.menuStrip1.TabIndex = 2;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // mnuFile
            // 
            this.mnuFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuOpen,
            this.toolStripMenuItem1,
            this.mnuSave,
            this.mnuSaveAs,
            this.toolStripMenuItem2,
            this.mnuExit});
            this.mnuFile.Name = "mnuFile";
            this.mnuFile.Size = new System.Drawing.Size(39, 20);
            this.mnuFile.Text = "File";
            // 
            // mnuOpen
            // 
            this.mnuOpen.Name = "mnuOpen";
            this.mnuOpen.Size = new System.Drawing.Size(136, 22);
            this.mnuOpen.Text = "Open";
            this.mnuOpen.Click += new System.EventHandler(this.mnuOpen_Click);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(133, 6);
            // 
            // mnuSave
            // 
            this.mnuSave.Name = "mnuSave";
            this.mnuSave.Size = new System.Drawing.Size(136, 22);
            this.mnuSave.Text = "Save";
            this.mnuSave.Click += new System.EventHandler(this.mnuSave_Click);
            // 
            // mnuSaveAs
            // 
            this.mnuSaveAs.Name = "mnuSaveAs";
            this.mnuSaveAs.Size = new System.Drawing.Size(136, 22);
            this.mnuSaveAs.Text = "Save As...";
            this.mnuSaveAs.Click += new System.EventHandler(this.mnuSaveAs_Click);
            // 
            // toolStripMenuItem2
            // 
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.Size = new System.Drawing.Size(133, 6);
            // 
            // mnuExit
            // 
            this.mnuExit.Name = "mnuExit";
            this.mnuExit.Size = new System.Drawing.Size(136, 22);
            this.mnuExit.Text = "Exit";
            this.mnuExit.Click += new System.EventHandler(this.mnuExit_Click);
            // 
            // statusStrip1
            // 
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel1});
            this.statusStrip1.Location = new System.Drawing.Point(0, 416);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(565, 22);
            this.statusStrip1.SizingGrip = false;
            this.statusStrip1.TabIndex = 3;
            this.statusStrip1.Text = "statusStrip1";
            // 
            // toolStripStatusLabel1
            // 
            this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
            this.toolStripStatusLabel1.Size = new System.Drawing.Size(0, 17);
            // 
            // line5
            // 
            this.line5.Location = new System.Drawing.Point(59, 63);
            this.line5.Name = "line5";
            this.line5.Size = new System.Drawing.Size(447, 15);
            this.line5.TabIndex = 14;
            // 
            // listViewEx1
            // 
            this.listViewEx1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2});
            this.listViewEx1.DoubleClickDoesCheck = false;
            this.listViewEx1.FullRowSelect = true;
            this.listViewEx1.GridLines = true;
            this.listViewEx1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.listViewEx1.HideSelection = false;
            this.listViewEx1.Location = new System.Drawing.Point(59, 101);
            this.listViewEx1.Name = "listViewEx1";
            this.listViewEx1.Size = new System.Drawing.Size(447, 192);
            this.listViewEx1.SmallImageList = this.imageList1;
            this.listViewEx1.TabIndex = 36;
            this.listViewEx1.UseCompatibleStateImageBehavior = false;
            this.listViewEx1.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Name";
            this.columnHeader1.Width = 170;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Key";
            this.columnHeader2.Width = 192;
            // 
            // line8
            // 
            this.line8.Location = new System.Drawing.Point(59, 80);
            this.line8.Name = "line8";
            this.line8.Size = new System.Drawing.Size(447, 15);
            this.line8.TabIndex = 34;
            // 
            // line13
            // 
            this.line13.Location = new System.Drawing.Point(59, 80);
            this.line13.Name = "line13";
            this.line13.Size = new System.Drawing.Size(447, 15);
            this.line13.TabIndex = 34;
            // 
            // picRegOnly2
            // 
            this.picRegOnly2.Image = ((System.Drawing.Image)(resources.GetObject("picRegOnly2.Image")));
            this.picRegOnly2.Location = new System.Drawing.Point(482, 28);
            this.picRegOnly2.Name = "picRegOnly2";
            this.picRegOnly2.Size = new System.Drawing.Size(24, 24);
            this.picRegOnly2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.picRegOnly2.TabIndex = 39;
            this.picRegOnly2.TabStop = false;
            // 
            // frmMain
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(565, 438);
            this.Controls.Add(this.statusStrip1);
            this.Controls.Add(this.tabControlMain);
            this.Controls.Add(this.menuStrip1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.menuStrip1;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "GameEx Advanced Config Editor [VERSION]  - By Alex Morgan";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.frmMain_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmMain_FormClosing);
            this.tabControlMain.ResumeLayout(false);
            this.tabAbout.ResumeLayout(false);
            this.tabAbout.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picAbout)).EndInit();
            this.tabGeneral.ResumeLayout(false);
            this.grpGeneral.ResumeLayout(false);
            this.grpGeneral.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picSendKeys)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picGeneral)).EndInit();
            this.tabProcessWait.ResumeLayout(false);
            this.grpProcessWait.ResumeLayout(false);
            this.grpProcessWait.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picProcessWait)).EndInit();
            this.tabJoyMapping.ResumeLayout(false);
            this.grpJoyMapping.ResumeLayout(false);
            this.grpJoyMapping.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picJoyMapping)).EndInit();
            this.tabGamePadExit.ResumeLayout(false);
            this.grpGamePadExit.ResumeLayout(false);
            this.grpGamePadExit.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picGamePadExit)).EndInit();
            this.tabMouseMapping.ResumeLayout(false);
            this.grpMouseMapping.ResumeLayout(false);
            this.grpMouseMapping.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trkMouseSpeed)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picMouseMapping)).EndInit();
            this.tabBlockKeys.ResumeLayout(false);
            this.grpBlockKeys.ResumeLayout(false);
            this.grpBlockKeys.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picBlockKeys)).EndInit();
            this.tabKeyboardReMap.ResumeLayout(false);
            this.grpKeyboardReMap.ResumeLayout(false);
            this.grpKeyboardReMap.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picKeyboardReMap)).EndInit();
            this.tabPPJoyKey.ResumeLayout(false);
            this.grpPPJoyKey.ResumeLayout(false);
            this.grpPPJoyKey.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picPPJoyKey)).EndInit();
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picRegOnly2)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private System.Windows.Forms.TabControl tabControlMain;
        private System.Windows.Forms.TabPage tabAbout;
        private System.Windows.Forms.Label lblAbout;
        private System.Windows.Forms.PictureBox picAbout;
        private System.Windows.Forms.TabPage tabGeneral;
        private System.Windows.Forms.GroupBox grpGeneral;
        private System.Windows.Forms.PictureBox picGeneral;
        private System.Windows.Forms.TabPage tabProcessWait;
        private System.Windows.Forms.TabPage tabJoyMapping;
        private System.Windows.Forms.TabPage tabGamePadExit;
        private System.Windows.Forms.TabPage tabMouseMapping;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.Label lblMapBack;
        private System.Windows.Forms.CheckBox chkMapBack;
        private System.Windows.Forms.CheckBox chkEnabled;
        private Line line1;
        private System.Windows.Forms.Label lblEnabled;
        private Line line2;
        private System.Windows.Forms.Label lblMapEscape;
        private System.Windows.Forms.CheckBox chkMapEscape;
        private System.Windows.Forms.PictureBox picSendKeys;
        private Line line3;
        private System.Windows.Forms.Label lblKeysToSendOnExit;
        private System.Windows.Forms.TextBox txtKeysToSendOnExit;
        private System.Windows.Forms.Label lblKeysToSendOnExitInfo;
        private System.Windows.Forms.Label lblWaitForKeys;
        private System.Windows.Forms.CheckBox chkEmuWaitForKeys;
        private Line line4;
        private System.Windows.Forms.GroupBox grpProcessWait;
        private Line line7;
        private System.Windows.Forms.Label lblProcessWait;
        private System.Windows.Forms.PictureBox picProcessWait;
        private System.Windows.Forms.GroupBox grpJoyMapping;
        private System.Windows.Forms.PictureBox picJoyMapping;
        private Line line5;
        private System.Windows.Forms.Label lblJoyMapping;
        private Line line6;
        private System.Windows.Forms.CheckBox chkJoyMappingEnabled;
        private System.Windows.Forms.TabPage tabBlockKeys;
        private System.Windows.Forms.TabPage tabKeyboardReMap;
        private ListViewEx lvwJoyMapping;
        private System.Windows.Forms.ColumnHeader colName;
        private System.Windows.Forms.ColumnHeader colKey;

        private System.Windows.Forms.GroupBox grpGamePadExit;
        private ListViewEx lvwGamePadExit;
        private System.Windows.Forms.ColumnHeader colGamePadName;
        private System.Windows.Forms.ColumnHeader colGamePadKey;
        private System.Windows.Forms.Label lblGamePadExit;
        private Line line9;
        private System.Windows.Forms.CheckBox chkGamePadExit;
        private System.Windows.Forms.PictureBox picGamePadExit;

        private ListViewEx listViewEx1;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private Line line8;

        private System.Windows.Forms.GroupBox grpMouseMapping;
        private System.Windows.Forms.TrackBar trkMouseSpeed;
        private System.Windows.Forms.Label lblMouseMapping;
        private Line line10;
        private System.Windows.Forms.CheckBox chkMouseMappingEnabled;
        private System.Windows.Forms.PictureBox picMouseMapping;

        private System.Windows.Forms.GroupBox grpBlockKeys;
        private ListViewEx lvwBlockKeys;
        private System.Windows.Forms.ColumnHeader colKeyName;
        private System.Windows.Forms.ColumnHeader colKeyBlock;
        private System.Windows.Forms.Label lblBlockKeys;
        private Line line11;
        private System.Windows.Forms.CheckBox chkBlockKeysEnabled;
        private System.Windows.Forms.PictureBox picBlockKeys;

        private System.Windows.Forms.GroupBox grpKeyboardReMap;
        private ListViewEx lvwKeyboardReMap;
        private System.Windows.Forms.ColumnHeader colFromKey;
        private System.Windows.Forms.ColumnHeader colToKey;
        private System.Windows.Forms.Label lblKeyboardReMap;
        private Line line12;
        private System.Windows.Forms.CheckBox chkKeyboardReMapEnabled;
        private System.Windows.Forms.PictureBox picKeyboardReMap;
        private System.Windows.Forms.PictureBox picRegOnly1;
        private System.Windows.Forms.PictureBox picRegOnly3;
        private System.Windows.Forms.Label lblMouseSpeed;
        private System.Windows.Forms.Label lblFaster;
        private System.Windows.Forms.Label lblSlower;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem mnuFile;
        private System.Windows.Forms.ToolStripMenuItem mnuOpen;
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem mnuSave;
        private System.Windows.Forms.ToolStripMenuItem mnuSaveAs;
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem2;
        private System.Windows.Forms.ToolStripMenuItem mnuExit;
        private System.Windows.Forms.StatusStrip statusStrip1;
        private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
        private ListViewEx lvwProcessWait;
        private System.Windows.Forms.ColumnHeader colProcessName;
        private System.Windows.Forms.ColumnHeader colProcess;
        private System.Windows.Forms.TabPage tabPPJoyKey;
        private System.Windows.Forms.GroupBox grpPPJoyKey;
        private System.Windows.Forms.PictureBox picRegOnly4;
        private ListViewEx lvwPPJoyKey;
        private System.Windows.Forms.ColumnHeader colJoyName;
        private System.Windows.Forms.ColumnHeader colKeyJoyName;
        private System.Windows.Forms.Label lblPPJoyKey;
        private Line line14;
        private System.Windows.Forms.CheckBox chkPPJoyKeyEnabled;
        private System.Windows.Forms.PictureBox picPPJoyKey;
        private Line line13;
        private System.Windows.Forms.PictureBox picRegOnly2;


    }
}
