/*
 * Builds two setup-wizard pages on the shared main panel. EmulatorSelection shows the 255 emulator
 * slots, kept as sections Emulator_1 to Emulator_255 of the main ini file, beside a list of
 * emulator profiles. Its buttons copy a profile into a slot, or move, clear or sort slots; the
 * move, clear and sort actions rewrite ini sections and refresh the affected rows, and moves and
 * sorts also pass old and new 1-based slot numbers to the database. Batch actions run one step per
 * frmProcessing callback, with the selection and work lists held in fields between the button
 * handler and its callbacks. ThemeSelector lists theme folders with a snapshot preview and saves
 * the chosen name to the ini file when disposed.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Windows.Forms;
using System.Xml.Serialization;

using Microsoft.DirectX.DirectInput;

namespace SetupWizard
{
	/// <summary>
	/// The constructor does all the work: it sets up the controls, fills both lists and adds them
	/// to Global.MainPanel, so the page is live once constructed.
	/// </summary>
	public class EmulatorSelection: IDisposable
	{
		// Constructor
		public EmulatorSelection()
		{
			// The handler is created here but attached to ItemCheck only as the last step of the
			// constructor.
			this.ListView_EventHandler = new ItemCheckEventHandler(this.ListView_ItemCheck);

			// Button images come from the SetupWizard.SetupWizard resources of this assembly,
			// looked up by name.
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager("SetupWizard.SetupWizard", this.GetType().Assembly);
			// Jet OLE DB connection to the data .mdb file; the move and sort actions send slot
			// renumberings to it.
			dataBase = new Database("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Settings.Files.DataMdb, "Data");

			// The five buttons form one column at x 220, each 32 by 32 and 36 pixels below the
			// last (y 134, 170, 206, 242, 278).
			this.butAdd.SuspendLayout();
			this.butAdd.Image = ((System.Drawing.Image)(resources.GetObject("add")));
			this.butAdd.Location = new System.Drawing.Point(220, 134);
			this.butAdd.Name = "butAdd";
			this.butAdd.Size = new System.Drawing.Size(32, 32);
			this.butAdd.TabIndex = 0;
			this.butAdd.UseVisualStyleBackColor = true;
			this.butAdd.Click += new System.EventHandler(this.butAdd_Click);
			this.butAdd.ResumeLayout();
			// ControlToolTip is static, so all instances share one ToolTip.
			ControlToolTip.SetToolTip(butAdd, "Copy Emulator Config");

			this.butUp.SuspendLayout();
			this.butUp.Image = ((System.Drawing.Image)(resources.GetObject("up")));
			this.butUp.Location = new System.Drawing.Point(220, 170);
			this.butUp.Name = "butUp";
			this.butUp.Size = new System.Drawing.Size(32, 32);
			this.butUp.TabIndex = 0;
			this.butUp.UseVisualStyleBackColor = true;
			this.butUp.Click += new System.EventHandler(this.butUp_Click);
			this.butUp.ResumeLayout();
			ControlToolTip.SetToolTip(butUp, "Move Emulators Up");

			this.butDown.SuspendLayout();
			this.butDown.Image = ((System.Drawing.Image)(resources.GetObject("down")));
			this.butDown.Location = new System.Drawing.Point(220, 206);
			this.butDown.Name = "butDown";
			this.butDown.Size = new System.Drawing.Size(32, 32);
			this.butDown.TabIndex = 0;
			this.butDown.UseVisualStyleBackColor = true;
			this.butDown.Click += new System.EventHandler(this.butDown_Click);
			this.butDown.ResumeLayout();
			ControlToolTip.SetToolTip(butDown, "Move Emulators Down");

			this.butClear.SuspendLayout();
			this.butClear.Image = ((System.Drawing.Image)(resources.GetObject("clear")));
			this.butClear.Location = new System.Drawing.Point(220, 242);
			this.butClear.Name = "butClear";
			this.butClear.Size = new System.Drawing.Size(32, 32);
			this.butClear.TabIndex = 0;
			this.butClear.UseVisualStyleBackColor = true;
			this.butClear.Click += new System.EventHandler(this.butClear_Click);
			this.butClear.ResumeLayout();
			ControlToolTip.SetToolTip(butClear, "Clear Emulators");

			this.butSort.SuspendLayout();
			this.butSort.Image = ((System.Drawing.Image)(resources.GetObject("sort")));
			this.butSort.Location = new System.Drawing.Point(220, 278);
			this.butSort.Name = "butSort";
			this.butSort.Size = new System.Drawing.Size(32, 32);
			this.butSort.TabIndex = 0;
			this.butSort.UseVisualStyleBackColor = true;
			this.butSort.Click += new System.EventHandler(this.butSort_Click);
			this.butSort.ResumeLayout();
			ControlToolTip.SetToolTip(butSort, "Sort Emulators");

			// The first column shows the 1-based slot number and carries the Enabled checkbox.
			string[] emulatorColumns = new string[10];
			emulatorColumns[0] = "Enabled";
			emulatorColumns[1] = "Name";
			emulatorColumns[2] = "System";
			emulatorColumns[3] = "Category";
			emulatorColumns[4] = "Emulator";
			emulatorColumns[5] = "Version";
			emulatorColumns[6] = "Rating";
			emulatorColumns[7] = "Required Files";
			emulatorColumns[8] = "Website";
			emulatorColumns[9] = "Info";
			ColumnHeader[] headerArray = new ColumnHeader[emulatorColumns.Length];
			for (int i = 0; i < headerArray.Length; i++)
			{
				headerArray[i] = new ColumnHeader();
				headerArray[i].Text = emulatorColumns[i];
				// A width of -2 asks the list view to autosize the column.
				headerArray[i].Width = -2;
			}

			this.lvwEmulators.SuspendLayout();
			this.lvwEmulators.Columns.AddRange(headerArray);
			this.lvwEmulators.Activation = ItemActivation.Standard;
			this.lvwEmulators.AutoArrange = false;
			this.lvwEmulators.CheckBoxes = true;
			this.lvwEmulators.FullRowSelect = true;
			this.lvwEmulators.GridLines = true;
			this.lvwEmulators.HeaderStyle = ColumnHeaderStyle.Nonclickable;
			this.lvwEmulators.HideSelection = false;
			this.lvwEmulators.Location = new Point(8, 70);
			this.lvwEmulators.MultiSelect = true;
			this.lvwEmulators.Name = "lvwEmulators";
			this.lvwEmulators.Size = new Size(204, 304);
			this.lvwEmulators.View = View.Details;
			this.lvwEmulators.SelectedIndexChanged += new System.EventHandler(this.Emu_SelectedIndexChanged);
			// Must run before the selection below, which indexes into the 255 rows this creates.
			this.GetEmulatorList();
			this.lvwEmulators.ResumeLayout();
			// Restores the slot remembered in Global.EmulatorIndex, which must be 0 to 254 or the
			// indexer throws.
			this.lvwEmulators.Items[ Global.EmulatorIndex ].Selected = true;
			this.lvwEmulators.Select();

			// The profile list has the same columns without Enabled, and no checkboxes or
			// multi-select, since one profile is copied at a time.
			string[] profileColumns = new string[9];
			profileColumns[0] = "Name";
			profileColumns[1] = "System";
			profileColumns[2] = "Category";
			profileColumns[3] = "Emulator";
			profileColumns[4] = "Version";
			profileColumns[5] = "Rating";
			profileColumns[6] = "Required Files";
			profileColumns[7] = "Website";
			profileColumns[8] = "Info";
			ColumnHeader[] profileHeaderArray = new ColumnHeader[profileColumns.Length];
			for (int j = 0; j < profileHeaderArray.Length; j++)
			{
				profileHeaderArray[j] = new ColumnHeader();
				profileHeaderArray[j].Text = profileColumns[j];
				profileHeaderArray[j].Width = -2;
			}

			this.lvwProfileEmulators.SuspendLayout();
			this.lvwProfileEmulators.Columns.AddRange(profileHeaderArray);
			this.lvwProfileEmulators.Activation = ItemActivation.Standard;
			this.lvwProfileEmulators.AutoArrange = false;
			this.lvwProfileEmulators.CheckBoxes = false;
			this.lvwProfileEmulators.FullRowSelect = true;
			this.lvwProfileEmulators.GridLines = true;
			this.lvwProfileEmulators.HeaderStyle = ColumnHeaderStyle.Nonclickable;
			this.lvwProfileEmulators.HideSelection = false;
			this.lvwProfileEmulators.Location = new System.Drawing.Point(260, 70);
			this.lvwProfileEmulators.MultiSelect = false;
			this.lvwProfileEmulators.Name = "lvwProfileEmulators";
			this.lvwProfileEmulators.Size = new System.Drawing.Size(204, 304);
			this.lvwProfileEmulators.View = View.Details;
			this.GetProfileEmulatorList();
			this.lvwProfileEmulators.ResumeLayout();

			Global.MainPanel.Controls.Add(this.lvwEmulators);
			Global.MainPanel.Controls.Add(this.lvwProfileEmulators);
			Global.MainPanel.Controls.Add(this.butAdd);
			Global.MainPanel.Controls.Add(this.butUp);
			Global.MainPanel.Controls.Add(this.butDown);
			Global.MainPanel.Controls.Add(this.butClear);
			Global.MainPanel.Controls.Add(this.butSort);

			// Attached only after both lists are filled, so the checkbox states set while loading
			// are never handled and never written back to the ini file.
			this.lvwEmulators.ItemCheck += this.ListView_EventHandler;
		}

		/// <summary>
		/// Adds 255 blank placeholder rows first so UpdateEmulator can address every slot by index,
		/// then fills each row from its section; a slot with no keys still gets a row showing its
		/// number.
		/// </summary>
		private void GetEmulatorList()
		{
			this.lvwEmulators.Items.Clear();

			ListViewItem[] itemArray = new ListViewItem[255];
			for (int i = 0; i < 255; i++)
			{
				itemArray[i] = new ListViewItem(string.Empty, -1);
			}
			this.lvwEmulators.Items.AddRange(itemArray);

			for (int emuIndex = 0; emuIndex < 255; emuIndex++)
			{
				this.UpdateEmulator(emuIndex);
			}
		}

		/// <summary>
		/// Reads the display keys of 0-based slot emuIndex from section Emulator_{emuIndex+1} and
		/// rewrites that row: checkbox from Enabled, sub-items replaced, text set to the slot
		/// number. For example, emuIndex 4 reads Emulator_5 and shows "5".
		/// </summary>
		private void UpdateEmulator(int emuIndex)
		{
			IniFile iniFile = new IniFile(this.GetEmuIniFileName());
			string section = this.GetIndexEmuSection( emuIndex );
			string enabled = iniFile.ReadValue(section, "Enabled");
			string name = iniFile.ReadValue(section, "StartPageName");
			string system = iniFile.ReadValue(section, "System");
			string category = iniFile.ReadValue(section, "Category");
			string emulator = iniFile.ReadValue(section, "Emulator");
			string version = iniFile.ReadValue(section, "Version");
			string rating = iniFile.ReadValue(section, "Rating");
			string requiredFiles = iniFile.ReadValue(section, "RequiredFiles");
			string website = iniFile.ReadValue(section, "Website");
			string info = iniFile.ReadValue(section, "Info");

			this.lvwEmulators.Items[emuIndex].Checked = Convert.StrToBool(enabled);
			this.lvwEmulators.Items[emuIndex].SubItems.Clear();
			this.lvwEmulators.Items[emuIndex].SubItems.AddRange(new string[] 
				{
					name,
					system,
					category,
					emulator,
					version,
					rating,
					requiredFiles,
					website,
					info
				});
			// Set after the sub-items are replaced, so the row text ends up as the 1-based slot
			// number.
			this.lvwEmulators.Items[emuIndex].Text = (emuIndex + 1).ToString();
		}

		/// <summary>
		/// Refreshes the first selected row and re-autosizes every column; it needs at least one
		/// selected row.
		/// </summary>
		private void UpdateEmulator()
		{
			UpdateEmulator(this.lvwEmulators.SelectedItems[0].Index);

			for (int i = 0; i < this.lvwEmulators.Columns.Count; i++)
			{
				this.lvwEmulators.Columns[i].Width = -2;
			}
		}

		/// <summary>
		/// One row per profile from EmuProfileManager; the first column is the profile name, which
		/// GetProfileEmuIniFileName turns into the profile's file name.
		/// </summary>
		private void GetProfileEmulatorList()
		{
			List<EmuProfile> emuProfiles = EmuProfileManager.GetEmulatorProfiles( false );

			this.lvwProfileEmulators.Items.Clear();

			ListViewItem[] itemArray = new ListViewItem[emuProfiles.Count];
			for (int i = 0; i < emuProfiles.Count; i++)
			{
				EmuProfile emu = emuProfiles[i];
				itemArray[i] = new ListViewItem(new string[] 
					{
						emu.Name,
						emu.System,
						emu.Category,
						emu.Emulator,
						emu.Version,
						emu.Rating,
						emu.RequiredFiles,
						emu.Website,
						emu.Info
					}, -1);
			}
			this.lvwProfileEmulators.Items.AddRange(itemArray);
		}

		/// <summary>
		/// Pairs a slot's sort key with its 0-based slot, so after sorting the write pass knows
		/// which saved section goes where.
		/// </summary>
		private class EmuSort
		{
			private string _EmuValue = null;
			private int _OldPos = -1;

			public EmuSort( string EmuValue, int OldPos)
			{
				_EmuValue = EmuValue;
				_OldPos = OldPos;
			}

			public string EmuValue
			{
				get { return _EmuValue; }
				set { _EmuValue = value; }
			}

			public int OldPos
			{
				get { return _OldPos; }
				set { _OldPos = value; }
			}
		}

		/// <summary>
		/// Null entries sort first; keys are compared with String.CompareTo, which is
		/// culture-sensitive. List.Sort is not stable, so slots with equal keys may not keep their
		/// old relative order.
		/// </summary>
		private class EmuSortComparer : IComparer<EmuSort>
		{
			int IComparer<EmuSort>.Compare( EmuSort EmuSortX, EmuSort EmuSortY )
			{
				if ( EmuSortX == null && EmuSortY == null )
					return 0;
				else if ( EmuSortX == null && EmuSortY != null )
					return -1;
				else if ( EmuSortX != null && EmuSortY == null )
					return 1;
				else
					return( EmuSortX.EmuValue.CompareTo( EmuSortY.EmuValue ) );
			}
		}

		/// <summary>
		/// EmuName is a section name such as Emulator_3, not a display name; every key listed in
		/// that section is deleted one at a time.
		/// </summary>
		private void ClearEmulator(string EmuName)
		{
			IniFile iniFile = new IniFile(this.GetEmuIniFileName());

			foreach (string key in iniFile.EnumerateSectionKeys(EmuName) )
			{
				iniFile.DeleteKey(EmuName, key);
			}
		}

		/// <summary>
		/// Same as above for the section of the first selected row.
		/// </summary>
		private void ClearEmulator()
		{
			IniFile iniFile = new IniFile(this.GetEmuIniFileName());

			foreach (string key in iniFile.EnumerateSectionKeys(GetEmuSection()) )
			{
				iniFile.DeleteKey(GetEmuSection(), key);
			}
		}

		/// <summary>
		/// Converts a 0-based row index to its section name, e.g. 0 gives Emulator_1.
		/// </summary>
		private string GetIndexEmuSection(int emuIndex)
		{
			return string.Format("Emulator_{0}",  emuIndex + 1);
		}

		private string GetEmuSection()
		{
			return GetIndexEmuSection( this.lvwEmulators.SelectedItems[ 0 ].Index );
		}

		private string GetEmuIniFileName()
		{
			return Settings.Files.GameExIni;
		}

		/// <summary>
		/// Path is the selected profile's first-column text plus ".ini" inside
		/// Settings.Folders.EmulatorConfig; a profile must be selected.
		/// </summary>
		private string GetProfileEmuIniFileName()
		{
			return Path.Combine(Settings.Folders.EmulatorConfig, this.lvwProfileEmulators.Items[this.lvwProfileEmulators.SelectedItems[0].Index].Text + ".ini");
		}

		/// <summary>
		/// A profile file is read through its first section only.
		/// </summary>
		private string GetProfileEmuSection()
		{
			IniFile iniFile = new IniFile(this.GetProfileEmuIniFileName());
			string[] sections = iniFile.EnumerateSections();

			return sections[0];
		}

		private string[] GetProfileEmuValues()
		{
			IniFile iniFile = new IniFile(this.GetProfileEmuIniFileName());

			return iniFile.EnumerateSectionKeys(GetProfileEmuSection());
		}

		private string GetProfileEmuName()
		{
			IniFile iniFile = new IniFile(this.GetProfileEmuIniFileName());

			return iniFile.ReadValue(this.GetProfileEmuSection(), "StartPageName");
		}

		private string GetEmuName()
		{
			IniFile iniFile = new IniFile(this.GetEmuIniFileName());

			return iniFile.ReadValue(this.GetEmuSection(), "StartPageName");
		}

		/// <summary>
		/// Remembers the selected slot in Global.EmulatorIndex so the constructor can restore it;
		/// when the selection becomes empty the old value is kept.
		/// </summary>
		private void Emu_SelectedIndexChanged(object sender, EventArgs e)
		{
			if ( ((ListView)sender).SelectedItems.Count > 0 )
			{
				Global.EmulatorIndex = ((ListView)sender).SelectedItems[0].Index;
			}
		}

		/// <summary>
		/// CurrentValue is the state before the click, so writing the opposite stores the new
		/// state: an unchecked row clicked writes "True". The section name is built from e.Index
		/// the same way GetIndexEmuSection does.
		/// </summary>
		private void ListView_ItemCheck(object sender, ItemCheckEventArgs e)
		{
			IniFile iniFile = new IniFile(this.GetEmuIniFileName());
			string section = string.Format("Emulator_{0}",  e.Index + 1);
			if (e.CurrentValue == CheckState.Checked)
			{
				iniFile.WriteValue(section, "Enabled", "False");
			}
			else
			{
				iniFile.WriteValue(section, "Enabled", "True");
			}
		}

		/// <summary>
		/// Needs a selected slot and a selected profile; the profile is copied into the first
		/// selected slot through EmuProfileManager.AddEmulator, then that row is re-read.
		/// </summary>
		private void butAdd_Click(object sender, EventArgs e)
		{
			if (this.lvwEmulators.SelectedItems.Count == 0)
				return;
			if (this.lvwProfileEmulators.SelectedItems.Count == 0)
				return;

			EmuProfileManager.AddEmulator(this.lvwEmulators.SelectedItems[0].Index, this.GetProfileEmuIniFileName(), true, true, true);

			this.UpdateEmulator();
		}

		/// <summary>
		/// Resets the swap buffers and snapshots the selected indices in ascending order before
		/// frmProcessing, given their count, calls OnUpdateLoopUp with loopValue indexing
		/// IndexArray. Ascending order moves a block intact: with rows 3 and 4 selected, 3 swaps
		/// with 2, then 4 swaps with 3, leaving them at 2 and 3.
		/// </summary>
		private void butUp_Click(object sender, EventArgs e)
		{
			this.SourceEmuArray = new List<IniKey>();
			this.DestEmuArray = new List<IniKey>();
			this.IndexArray = this.GetIndexArray();
			if (this.IndexArray.Count == 0)
			{
				return;
			}
			Global.MainForm.Cursor = Cursors.WaitCursor;
			using (frmProcessing frmProcessing = new frmProcessing(this.IndexArray.Count, 0, false))
			{
				frmProcessing.OnUpdateLoop += new frmProcessing.UpdateLoopDelegate(this.OnUpdateLoopUp);
				frmProcessing.ShowDialog(Global.MainForm);
			}
			Global.MainForm.Cursor = Cursors.Default;
		}

		/// <summary>
		/// Same steps as the up button, but with OnUpdateLoopDown and true as frmProcessing's third
		/// argument.
		/// </summary>
		private void butDown_Click(object sender, EventArgs e)
		{
			this.SourceEmuArray = new List<IniKey>();
			this.DestEmuArray = new List<IniKey>();
			this.IndexArray = this.GetIndexArray();
			if (this.IndexArray.Count == 0)
			{
				return;
			}
			Global.MainForm.Cursor = Cursors.WaitCursor;
			using (frmProcessing frmProcessing = new frmProcessing(this.IndexArray.Count, 0, true))
			{
				frmProcessing.OnUpdateLoop += new frmProcessing.UpdateLoopDelegate(this.OnUpdateLoopDown);
				frmProcessing.ShowDialog(Global.MainForm);
			}
			Global.MainForm.Cursor = Cursors.Default;
		}

		/// <summary>
		/// Asks for confirmation with the number of selected rows; any answer but Yes changes
		/// nothing.
		/// </summary>
		private void butClear_Click(object sender, EventArgs e)
		{
			this.IndexArray = this.GetIndexArray();
			if (this.IndexArray.Count == 0)
			{
				return;
			}
			if (MessageBox.Show( string.Format( "Clear {0} selected emulators?", this.IndexArray.Count ) , "Clear", MessageBoxButtons.YesNo) != DialogResult.Yes)
			{
				return;
			}
			Global.MainForm.Cursor = Cursors.WaitCursor;
			using (frmProcessing frmProcessing = new frmProcessing(this.IndexArray.Count, 0, false))
			{
				frmProcessing.OnUpdateLoop += new frmProcessing.UpdateLoopDelegate(this.OnUpdateLoopClear);
				frmProcessing.ShowDialog(Global.MainForm);
			}
			Global.MainForm.Cursor = Cursors.Default;
		}

		/// <summary>
		/// Sorting runs in three steps: a read pass saves and clears every slot that has a sort
		/// key, the saved slots are sorted, and a write pass puts them back in sorted order into
		/// the free sections. The database then gets the old and new slot numbers and the list is
		/// rebuilt.
		/// </summary>
		private void butSort_Click(object sender, EventArgs e)
		{
			this.SrcArray = new int[255];
			this.DestArray = new int[255];
			this.EmuSortArray = new List<EmuSort>();
			this.IniArray = new List<IniKey>[255];

			IniFile iniFile = new IniFile(this.GetEmuIniFileName());

			using (frmEmuSort frmEmuSort = new frmEmuSort())
			{
				DialogResult dialogResult = frmEmuSort.ShowDialog(Global.MainForm);
				// Cancelling the sort dialog returns before any ini section is touched.
				if (dialogResult != DialogResult.OK)
					return;
				this.EmuSortType = frmEmuSort.EmulatorSortType;
			}

			Global.MainForm.Cursor = Cursors.WaitCursor;

			// The read pass visits all 255 slots.
			using (frmProcessing frmProcessing = new frmProcessing(255, 0, false))
			{
				frmProcessing.OnUpdateLoop += new frmProcessing.UpdateLoopDelegate(this.OnUpdateLoopSortRead);
				frmProcessing.ShowDialog(Global.MainForm);
			}

			this.EmuSortArray.Sort(new EmuSortComparer());

			// The write pass runs once per collected slot, in sorted order.
			using (frmProcessing frmProcessing = new frmProcessing(this.EmuSortArray.Count, 0, false))
			{
				frmProcessing.OnUpdateLoop += new frmProcessing.UpdateLoopDelegate(this.OnUpdateLoopSortWrite);
				frmProcessing.ShowDialog(Global.MainForm);
			}
			Global.MainForm.Cursor = Cursors.Default;

			// Both arrays are 255 long; positions past the number of sorted slots stay 0.
			this.dataBase.ReplaceEmulator(this.SrcArray, this.DestArray);

			this.GetEmulatorList();
		}

		/// <summary>
		/// Chosen in frmEmuSort and read by OnUpdateLoopSortRead to pick the key to sort by.
		/// </summary>
		private EmuSortType EmuSortType;

		/// <summary>
		/// Swaps the whole contents of a selected slot with the slot above: both sections are read,
		/// both cleared, then written crosswise. Row 0 has nothing above it and is skipped.
		/// </summary>
		private void OnUpdateLoopUp(int loopValue, int loopCount)
		{
			if (this.IndexArray[loopValue] > 0)
			{
				IniFile iniFile = new IniFile(this.GetEmuIniFileName());
				int sourceEmulator = this.IndexArray[loopValue];
				int destEmulator = this.IndexArray[loopValue] - 1;
				string sourceSection = string.Format("Emulator_{0}", sourceEmulator + 1);
				string destSection = string.Format("Emulator_{0}", destEmulator + 1);
				
				this.SourceEmuArray = iniFile.EnumerateSectionArrayList(sourceSection);
				this.DestEmuArray = iniFile.EnumerateSectionArrayList(destSection);

				this.ClearEmulator(sourceSection);
				this.ClearEmulator(destSection);

				iniFile.WriteValueArrayList(destSection, this.SourceEmuArray);
				iniFile.WriteValueArrayList(sourceSection, this.DestEmuArray);

				this.UpdateEmulator(sourceEmulator);
				this.UpdateEmulator(destEmulator);

				// Sends the swap as 1-based numbers: moving row index 3 up sends {4, 3} as old and
				// {3, 4} as new.
				this.dataBase.ReplaceEmulator( new int [] {sourceEmulator + 1, destEmulator + 1}, new int [] {destEmulator + 1, sourceEmulator + 1} );

				// This is a hack, however, it forces the listview to update
				this.lvwEmulators.Items[ sourceEmulator ].Selected = false;
				// Moves the selection along with the emulator, which also updates
				// Global.EmulatorIndex through the selection handler.
				this.lvwEmulators.Items[ destEmulator ].Selected = true;
			}
		}

		/// <summary>
		/// Mirror of the up step; the last row (index 254, as the list always has 255) is skipped
		/// since nothing is below it.
		/// </summary>
		private void OnUpdateLoopDown(int loopValue, int loopCount)
		{
			if (this.IndexArray[loopValue] < this.lvwEmulators.Items.Count - 1)
			{
				IniFile iniFile = new IniFile(this.GetEmuIniFileName());
				int sourceEmulator = this.IndexArray[loopValue];
				int destEmulator = this.IndexArray[loopValue] + 1;
				string sourceSection = string.Format("Emulator_{0}", sourceEmulator + 1);
				string destSection = string.Format("Emulator_{0}", destEmulator + 1);
				
				this.SourceEmuArray = iniFile.EnumerateSectionArrayList(sourceSection);
				this.DestEmuArray = iniFile.EnumerateSectionArrayList(destSection);

				this.ClearEmulator(sourceSection);
				this.ClearEmulator(destSection);

				iniFile.WriteValueArrayList(destSection, this.SourceEmuArray);
				iniFile.WriteValueArrayList(sourceSection, this.DestEmuArray);

				this.UpdateEmulator(sourceEmulator);
				this.UpdateEmulator(destEmulator);

				this.dataBase.ReplaceEmulator( new int [] {sourceEmulator + 1, destEmulator + 1}, new int [] {destEmulator + 1, sourceEmulator + 1} );

				// This is a hack, however, it forces the listview to update
				this.lvwEmulators.Items[ sourceEmulator ].Selected = false;
				this.lvwEmulators.Items[ destEmulator ].Selected = true;
			}
		}

		/// <summary>
		/// Deletes every key of the slot's section and re-reads the row, which then shows only its
		/// number.
		/// </summary>
		private void OnUpdateLoopClear(int loopValue, int loopCount)
		{
			IniFile iniFile = new IniFile(this.GetEmuIniFileName());
			int Emulator = this.IndexArray[loopValue];
			int EmulatorNumber = Emulator + 1;
			string section = string.Format("Emulator_{0}", EmulatorNumber);
			this.ClearEmulator(section);
			this.UpdateEmulator(Emulator);
		}

		/// <summary>
		/// Reads the sort key for the chosen sort type; a type not listed in the switch leaves the
		/// key null and the slot is not collected.
		/// </summary>
		private void OnUpdateLoopSortRead(int loopValue, int loopCount)
		{
			IniFile iniFile = new IniFile(Settings.Files.GameExIni);
			string sourceSection = string.Format("Emulator_{0}", loopValue + 1);
			string compareValue = null;

			switch( this.EmuSortType )
			{
				case EmuSortType.Name:
					compareValue = iniFile.ReadValue(sourceSection, "StartPageName");
					break;
				case EmuSortType.System:
					compareValue = iniFile.ReadValue(sourceSection, "System");
					break;
				case EmuSortType.Category:
					compareValue = iniFile.ReadValue(sourceSection, "Category");
					break;
				case EmuSortType.Emulator:
					compareValue = iniFile.ReadValue(sourceSection, "Emulator");
					break;
			}

			// Slots with an empty key are neither collected nor cleared, so they stay where they
			// are.
			if (!string.IsNullOrEmpty(compareValue)) 
			{
				this.EmuSortArray.Add( new EmuSort( compareValue, loopValue ) );
				// Stored under the old 0-based slot so the write pass can find it through OldPos.
				this.IniArray[ loopValue ] = iniFile.EnumerateSectionArrayList(sourceSection);
				this.ClearEmulator(sourceSection);
			}
		}

		private void OnUpdateLoopSortWrite(int loopValue, int loopCount)
		{
			IniFile iniFile = new IniFile(Settings.Files.GameExIni);

			// IniArray is indexed by the old 0-based slot, and loopValue is the position in the sorted list.
			int sourceEmulator = EmuSortArray[loopValue].OldPos;

			// Slots whose key is empty were not saved in pass one and keep their emulator, so the
			// sorted ones fill the free slots around them.
			int destEmulator = loopValue == 0 ? 0 : this.DestArray[ loopValue - 1 ];
			// Skips sections that still have keys. Example: slot 0 has key "B", slot 1 has other
			// keys but no sort key, slot 2 has "A". The read pass saves and clears 0 and 2; A is
			// written to Emulator_1 (DestArray[0] = 1), then the search for B starts at index 1,
			// finds Emulator_2 occupied and writes B to Emulator_3.
			while (iniFile.EnumerateSectionKeys(string.Format("Emulator_{0}", destEmulator + 1)).Length > 0)
				destEmulator++;

			// Records the 1-based old and new slot of this sorted position for the database call
			// after the pass.
			this.SrcArray[ loopValue ] = sourceEmulator + 1;
			this.DestArray[ loopValue ] = destEmulator + 1;

			string destSection = string.Format("Emulator_{0}", destEmulator + 1);
				
			this.ClearEmulator(destSection);

			iniFile.WriteValueArrayList(destSection, this.IniArray[sourceEmulator]);

			this.IniArray[sourceEmulator].Clear();
		}

		/// <summary>
		/// A sorted copy of the selected indices, taken up front because the move steps change the
		/// selection while the loop runs.
		/// </summary>
		private List<int> GetIndexArray()
		{
			List<int> IndexArray = new List<int>(this.lvwEmulators.SelectedItems.Count);
			for (int i = 0; i < this.lvwEmulators.SelectedItems.Count; i++)
			{
				IndexArray.Add(this.lvwEmulators.SelectedItems[i].Index);
			}
			IndexArray.Sort();
			return IndexArray;
		}

		/// <summary>
		/// Returns the position of the first entry matching value after trimming and lower-casing
		/// both, or -1 when none matches.
		/// </summary>
		private int GetIndexOfString(string[] s, string value)
		{
			int index = 0;
			foreach (string str in s)
			{
				if (str.Trim().ToLower() == value.Trim().ToLower())
				{
					return index;
				}
				index++;
			}
			return -1;
		}

		// Cleanup
		public void Dispose()
		{
			// Do not change this code. Put cleanup code in Dispose(bool disposing) below.
			Dispose(true);
			GC.SuppressFinalize(this);
		}  
   
		// Variables
		private ListView lvwEmulators = new ListView();
		private ListView lvwProfileEmulators = new ListView();
		private Button butAdd = new Button();
		private Button butUp = new Button();
		private Button butDown = new Button();
		private Button butClear = new Button();
		private Button butSort = new Button();
		private ItemCheckEventHandler ListView_EventHandler;
		private bool disposed = false;
		private Database dataBase = null;
		/// <summary>
		/// Selected row indices shared between a button handler and its frmProcessing callbacks.
		/// </summary>
		private List<int> IndexArray;
		/// <summary>
		/// Section keys read from the moving slot during a swap.
		/// </summary>
		private List<IniKey> SourceEmuArray;
		/// <summary>
		/// Section keys read from the neighbouring slot during a swap.
		/// </summary>
		private List<IniKey> DestEmuArray;
		/// <summary>
		/// 1-based old slot for each sorted position, filled by the sort write pass.
		/// </summary>
		private int[] SrcArray;
		/// <summary>
		/// 1-based new slot for each sorted position; the write pass also starts its free-slot
		/// search from the previous entry.
		/// </summary>
		private int[] DestArray;
		private List<EmuSort> EmuSortArray;
		/// <summary>
		/// Saved section keys indexed by 0-based old slot; entries stay null for slots the read
		/// pass skipped.
		/// </summary>
		private List<IniKey>[] IniArray; 

		// ToolTip
		private static ToolTip ControlToolTip = new ToolTip();

		/// <summary>
		/// Holds nothing to free; the flag only marks the object as disposed.
		/// </summary>
		private void Dispose(bool disposing)
		{
			if (!disposed)
			{
				if (disposing)
				{
					// Free managed resources
				}
			}
			disposed = true;
		}		
	}

	/// <summary>
	/// The page has a theme label, a combo box of theme folders and a picture box previewing the
	/// theme's snap.png; the chosen theme is written back when the page is disposed.
	/// </summary>
	public class ThemeSelector: IDisposable
	{
		private bool disposed = false;

		// Constructor
		public ThemeSelector()
		{
			Control_EventHandler = new EventHandler(this.Control_SelectedItemChanged);

			IniFile iniFile = new IniFile(Settings.Files.GameExIni);
			// Currently stored theme, used to preselect the matching folder.
			string themeName = iniFile.ReadValue("General", "Theme");

			this.themeLabel = Controls.AddLabel("Theme Name", "Theme Name :", "Select the theme", 2, 8, 64, 208, 16, ContentAlignment.TopRight, System.Drawing.FontStyle.Regular);

			List<string> themeList = new List<string>();
			string selectedName = null;

			// Themes are the subfolders of THEMES under the application's startup folder.
			DirectoryInfo themesFolder = new DirectoryInfo(Path.Combine( System.Windows.Forms.Application.StartupPath, "THEMES"));

			// Any exception while scanning, such as a missing THEMES folder, is ignored and leaves
			// the list as far as it was gathered, unsorted.
			try
			{
				foreach (DirectoryInfo themeFolder in themesFolder.GetDirectories("*"))
				{
					if( themeFolder.Name.ToUpper() != "CONTROLPANEL")
					{
						themeList.Add(themeFolder.Name);
						// The stored name matches case-insensitively, and the folder's own
						// spelling is used for the selection.
						if (themeFolder.Name.ToUpper() == themeName.ToUpper() )
						{
							selectedName = themeFolder.Name;
						}
					}
				}
				themeList.Sort();
			}
			catch
			{ 
			}

			// selectedName stays null when no folder matches the stored theme.
			this.themeComboBox = Controls.AddComboBox( Control_EventHandler, "Theme Name", themeList.ToArray(), "Select Theme", selectedName, 3, 224, 64, 216, 20);

			this.themePictureBox = Controls.AddPictureBox( null, "Theme Snap", "Theme Snapshot", 4, 60, 112, 360, 256);

			// The preview is THEMES/<selected name>/snap.png; with no such file the picture box
			// stays empty.
			string snapFile = Path.Combine(Path.Combine(Path.Combine(System.Windows.Forms.Application.StartupPath, "THEMES"), this.themeComboBox.Text), "snap.png");
			if (System.IO.File.Exists(snapFile)) 
			{
				this.themeImage = new Bitmap(snapFile);
				this.themePictureBox.Image = this.themeImage;
			}

			Global.MainPanel.Controls.Add(this.themeLabel);
			Global.MainPanel.Controls.Add(this.themeComboBox);
			Global.MainPanel.Controls.Add(this.themePictureBox);
		}

		/// <summary>
		/// Reloads the preview for the newly chosen theme; the old images are freed first, and a
		/// theme without snap.png clears the preview.
		/// </summary>
		private void Control_SelectedItemChanged(object sender, EventArgs e)
		{
			string snapFile = Path.Combine(Path.Combine(Path.Combine(System.Windows.Forms.Application.StartupPath, "THEMES"), ((System.Windows.Forms.ComboBox)sender).Text), "snap.png");
			if (System.IO.File.Exists(snapFile)) 
			{
				DisposeImage();
				this.themeImage = new Bitmap(snapFile);
				this.themePictureBox.Image = new Bitmap(snapFile);
			}
			else
			{
				DisposeImage();
			}
		}

		private void SaveSettings()
		{
			IniFile iniFile = new IniFile(Settings.Files.GameExIni);
			// The theme is saved only from Dispose(true), so a page that is never disposed keeps
			// the old theme. An empty box (no THEMES folder, or the stored theme not found there)
			// keeps it too.
			if (this.themeComboBox.Text != "")
				iniFile.WriteValue("General", "Theme", this.themeComboBox.Text);
		}

		/// <summary>
		/// Bitmap loaded from the current theme's snap.png, freed by DisposeImage.
		/// </summary>
		private System.Drawing.Bitmap themeImage = null;
		private System.Windows.Forms.Label themeLabel = new System.Windows.Forms.Label();
		private System.Windows.Forms.ComboBox themeComboBox = new System.Windows.Forms.ComboBox();
		private System.Windows.Forms.PictureBox themePictureBox = new System.Windows.Forms.PictureBox();
		private System.EventHandler Control_EventHandler;

		/// <summary>
		/// Frees both the picture box image and themeImage when present, then sets both to null so
		/// a second call does nothing.
		/// </summary>
		private void DisposeImage()
		{
			if (this.themePictureBox.Image != null)
			{
				this.themePictureBox.Image.Dispose();
			}

			if (this.themeImage != null)
			{
				this.themeImage.Dispose();
			}

			this.themePictureBox.Image = null;
			this.themeImage = null;
		}

		// Cleanup
		public void Dispose()
		{
			// Do not change this code. Put cleanup code in Dispose(bool disposing) below.
			Dispose(true);
			GC.SuppressFinalize(this);    
		}

		/// <summary>
		/// Runs its body once; settings are saved before the preview images are freed.
		/// </summary>
		private void Dispose(bool disposing)
		{
			if (!disposed)
			{
				if (disposing)
				{
					// Save settings
					this.SaveSettings();	

					// Free managed resources
					this.DisposeImage();
				}
			}
			disposed = true;
		}
	}
}
