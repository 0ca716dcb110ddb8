/*
 * Dialog that sets up two ways to exit: combos, which are sets of keys or joypad inputs held
 * together, and passwords, which are sequences of key codes or joypad buttons. The constructor
 * fills the keyboard list, loads PluginExit.ini from the assembly's folder, then creates DInput on
 * the form's window handle. A 200 ms timer polls DInput for both combos and single joypad presses,
 * while KeyDown handles keyboard input. The Record flag decides whether input is appended to the
 * password arrays or matched against them. Settings are written back to the INI when the form is
 * disposed.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Resources;
using System.IO;

namespace GameEx
{
	public class Configuration : System.Windows.Forms.Form
	{
		#region Local Variables

		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.Button butExit;
		private System.Windows.Forms.GroupBox grpPluginInfo;
		private System.Windows.Forms.Label lblName;
		private System.Windows.Forms.Label lblVersion;
		private System.Windows.Forms.Label lblAuthor;
		private System.Windows.Forms.Label lblDescription;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.GroupBox grpCombo;
		private System.Windows.Forms.CheckedListBox clbJoyPad;
		private System.Windows.Forms.CheckedListBox clbKeyboard;
		private System.Windows.Forms.GroupBox grpPasswordExit;
		private System.Windows.Forms.Button butClearJoyPassword;
		private System.Windows.Forms.TextBox txtJoyPad;
		private System.Windows.Forms.TextBox txtKeyboard;
		private System.Windows.Forms.TextBox textBox1;
		private System.Windows.Forms.Button butClearKeyPassword;
		private System.Windows.Forms.Button butRecord;
		private System.Windows.Forms.Label lblJoyPad;
		private System.Windows.Forms.Label lblKeyboard;
		private System.Windows.Forms.Timer timer1;
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// When true, input is appended to the password arrays instead of being matched;
		/// butRecord_Click toggles it.
		/// </summary>
		private bool Record;
		private DInput dinput = null;
		/// <summary>
		/// A null array means no password is set; ReadNewInput grows it by one entry per recorded
		/// input.
		/// </summary>
		private int[] Key_Password;
		private int[] Joy_Password;
		/// <summary>
		/// Index of the next expected element while matching; it goes back to 0 on a full match, a
		/// mismatch or a clear.
		/// </summary>
		private int Key_Password_Pos;
		private int Joy_Password_Pos;
		#endregion

		/// <summary>
		/// The keyboard list must be filled before ReadConfig, because ReadConfig checks items by
		/// position; DInput is created last, with the window handle.
		/// </summary>
		public Configuration()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			// Plugin information
			lblName.Text = "Exit GameEx";
			lblVersion.Text = "1.0";
			lblAuthor.Text = "Alex Sample";
			lblDescription.Text = "Exit GameEx using Key/Joy Combo or Password";

			// Add names to Checkbox List
			clbKeyboard.Items.AddRange(KeyCodes.KeyList());

			// Read INI files
			ReadConfig();

			// Setup DirectInput
			dinput = new DInput(Handle);
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if (disposing)
			{
				if(components != null)
				{
					components.Dispose();
				}
				// This runs before base.Dispose, which disposes the child controls whose checked
				// states WriteConfig reads.
				WriteConfig();
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Configuration));
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.butExit = new System.Windows.Forms.Button();
			this.lblName = new System.Windows.Forms.Label();
			this.lblAuthor = new System.Windows.Forms.Label();
			this.lblVersion = new System.Windows.Forms.Label();
			this.grpPluginInfo = new System.Windows.Forms.GroupBox();
			this.label4 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label1 = new System.Windows.Forms.Label();
			this.lblDescription = new System.Windows.Forms.Label();
			this.grpCombo = new System.Windows.Forms.GroupBox();
			this.clbJoyPad = new System.Windows.Forms.CheckedListBox();
			this.clbKeyboard = new System.Windows.Forms.CheckedListBox();
			this.grpPasswordExit = new System.Windows.Forms.GroupBox();
			this.butClearJoyPassword = new System.Windows.Forms.Button();
			this.txtJoyPad = new System.Windows.Forms.TextBox();
			this.txtKeyboard = new System.Windows.Forms.TextBox();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.butClearKeyPassword = new System.Windows.Forms.Button();
			this.butRecord = new System.Windows.Forms.Button();
			this.lblJoyPad = new System.Windows.Forms.Label();
			this.lblKeyboard = new System.Windows.Forms.Label();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.grpPluginInfo.SuspendLayout();
			this.grpCombo.SuspendLayout();
			this.grpPasswordExit.SuspendLayout();
			this.SuspendLayout();
			// 
			// pictureBox1
			// 
			this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
			this.pictureBox1.Location = new System.Drawing.Point(16, 8);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(90, 90);
			this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pictureBox1.TabIndex = 0;
			this.pictureBox1.TabStop = false;
			// 
			// butExit
			// 
			this.butExit.Location = new System.Drawing.Point(384, 416);
			this.butExit.Name = "butExit";
			this.butExit.Size = new System.Drawing.Size(104, 32);
			this.butExit.TabIndex = 2;
			this.butExit.Text = "Exit";
			this.butExit.Click += new System.EventHandler(this.butExit_Click);
			// 
			// lblName
			// 
			this.lblName.Location = new System.Drawing.Point(104, 24);
			this.lblName.Name = "lblName";
			this.lblName.Size = new System.Drawing.Size(120, 16);
			this.lblName.TabIndex = 3;
			this.lblName.Text = "Name";
			// 
			// lblAuthor
			// 
			this.lblAuthor.Location = new System.Drawing.Point(104, 40);
			this.lblAuthor.Name = "lblAuthor";
			this.lblAuthor.Size = new System.Drawing.Size(256, 16);
			this.lblAuthor.TabIndex = 4;
			this.lblAuthor.Text = "Author";
			// 
			// lblVersion
			// 
			this.lblVersion.Location = new System.Drawing.Point(304, 24);
			this.lblVersion.Name = "lblVersion";
			this.lblVersion.Size = new System.Drawing.Size(56, 16);
			this.lblVersion.TabIndex = 5;
			this.lblVersion.Text = "Version";
			// 
			// grpPluginInfo
			// 
			this.grpPluginInfo.Controls.Add(this.label4);
			this.grpPluginInfo.Controls.Add(this.label3);
			this.grpPluginInfo.Controls.Add(this.label2);
			this.grpPluginInfo.Controls.Add(this.label1);
			this.grpPluginInfo.Controls.Add(this.lblDescription);
			this.grpPluginInfo.Controls.Add(this.lblName);
			this.grpPluginInfo.Controls.Add(this.lblAuthor);
			this.grpPluginInfo.Controls.Add(this.lblVersion);
			this.grpPluginInfo.Location = new System.Drawing.Point(120, 8);
			this.grpPluginInfo.Name = "grpPluginInfo";
			this.grpPluginInfo.Size = new System.Drawing.Size(368, 80);
			this.grpPluginInfo.TabIndex = 6;
			this.grpPluginInfo.TabStop = false;
			this.grpPluginInfo.Text = "Plugin Information";
			// 
			// label4
			// 
			this.label4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label4.Location = new System.Drawing.Point(8, 56);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(96, 16);
			this.label4.TabIndex = 9;
			this.label4.Text = "Description:";
			this.label4.TextAlign = System.Drawing.ContentAlignment.TopRight;
			// 
			// label3
			// 
			this.label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label3.Location = new System.Drawing.Point(8, 40);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(96, 16);
			this.label3.TabIndex = 8;
			this.label3.Text = "Author:";
			this.label3.TextAlign = System.Drawing.ContentAlignment.TopRight;
			// 
			// label2
			// 
			this.label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label2.Location = new System.Drawing.Point(208, 24);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(96, 16);
			this.label2.TabIndex = 7;
			this.label2.Text = "Version:";
			this.label2.TextAlign = System.Drawing.ContentAlignment.TopRight;
			// 
			// label1
			// 
			this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label1.Location = new System.Drawing.Point(8, 24);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(96, 16);
			this.label1.TabIndex = 6;
			this.label1.Text = "Name:";
			this.label1.TextAlign = System.Drawing.ContentAlignment.TopRight;
			// 
			// lblDescription
			// 
			this.lblDescription.Location = new System.Drawing.Point(104, 56);
			this.lblDescription.Name = "lblDescription";
			this.lblDescription.Size = new System.Drawing.Size(256, 16);
			this.lblDescription.TabIndex = 5;
			this.lblDescription.Text = "Description";
			// 
			// grpCombo
			// 
			this.grpCombo.Controls.Add(this.clbJoyPad);
			this.grpCombo.Controls.Add(this.clbKeyboard);
			this.grpCombo.Location = new System.Drawing.Point(8, 104);
			this.grpCombo.Name = "grpCombo";
			this.grpCombo.Size = new System.Drawing.Size(480, 152);
			this.grpCombo.TabIndex = 7;
			this.grpCombo.TabStop = false;
			this.grpCombo.Text = "Combo Exit";
			// 
			// clbJoyPad
			// 
			this.clbJoyPad.Items.AddRange(new object[] {
														   "Up",
														   "Right",
														   "Down",
														   "Left",
														   "Button 1",
														   "Button 2",
														   "Button 3",
														   "Button 4",
														   "Button 5",
														   "Button 6",
														   "Button 7",
														   "Button 8",
														   "Button 9",
														   "Button 10",
														   "Button 11",
														   "Button 12"});
			this.clbJoyPad.Location = new System.Drawing.Point(248, 24);
			this.clbJoyPad.Name = "clbJoyPad";
			this.clbJoyPad.Size = new System.Drawing.Size(216, 109);
			this.clbJoyPad.TabIndex = 2;
			// 
			// clbKeyboard
			// 
			this.clbKeyboard.Location = new System.Drawing.Point(16, 24);
			this.clbKeyboard.Name = "clbKeyboard";
			this.clbKeyboard.Size = new System.Drawing.Size(216, 109);
			this.clbKeyboard.TabIndex = 1;
			// 
			// grpPasswordExit
			// 
			this.grpPasswordExit.Controls.Add(this.butClearJoyPassword);
			this.grpPasswordExit.Controls.Add(this.txtJoyPad);
			this.grpPasswordExit.Controls.Add(this.txtKeyboard);
			this.grpPasswordExit.Controls.Add(this.textBox1);
			this.grpPasswordExit.Controls.Add(this.butClearKeyPassword);
			this.grpPasswordExit.Controls.Add(this.butRecord);
			this.grpPasswordExit.Controls.Add(this.lblJoyPad);
			this.grpPasswordExit.Controls.Add(this.lblKeyboard);
			this.grpPasswordExit.Location = new System.Drawing.Point(8, 264);
			this.grpPasswordExit.Name = "grpPasswordExit";
			this.grpPasswordExit.Size = new System.Drawing.Size(480, 136);
			this.grpPasswordExit.TabIndex = 8;
			this.grpPasswordExit.TabStop = false;
			this.grpPasswordExit.Text = "Password Exit";
			// 
			// butClearJoyPassword
			// 
			this.butClearJoyPassword.Location = new System.Drawing.Point(368, 96);
			this.butClearJoyPassword.Name = "butClearJoyPassword";
			this.butClearJoyPassword.Size = new System.Drawing.Size(96, 24);
			this.butClearJoyPassword.TabIndex = 11;
			this.butClearJoyPassword.Text = "Clear";
			this.butClearJoyPassword.Click += new System.EventHandler(this.butClearJoyPassword_Click);
			// 
			// txtJoyPad
			// 
			this.txtJoyPad.Location = new System.Drawing.Point(16, 104);
			this.txtJoyPad.Name = "txtJoyPad";
			this.txtJoyPad.ReadOnly = true;
			this.txtJoyPad.Size = new System.Drawing.Size(336, 20);
			this.txtJoyPad.TabIndex = 10;
			this.txtJoyPad.Text = "";
			// 
			// txtKeyboard
			// 
			this.txtKeyboard.Location = new System.Drawing.Point(16, 64);
			this.txtKeyboard.Name = "txtKeyboard";
			this.txtKeyboard.ReadOnly = true;
			this.txtKeyboard.Size = new System.Drawing.Size(336, 20);
			this.txtKeyboard.TabIndex = 7;
			this.txtKeyboard.Text = "";
			// 
			// textBox1
			// 
			this.textBox1.Location = new System.Drawing.Point(16, 24);
			this.textBox1.Name = "textBox1";
			this.textBox1.ReadOnly = true;
			this.textBox1.Size = new System.Drawing.Size(336, 20);
			this.textBox1.TabIndex = 4;
			this.textBox1.Text = "";
			// 
			// butClearKeyPassword
			// 
			this.butClearKeyPassword.Location = new System.Drawing.Point(368, 56);
			this.butClearKeyPassword.Name = "butClearKeyPassword";
			this.butClearKeyPassword.Size = new System.Drawing.Size(96, 24);
			this.butClearKeyPassword.TabIndex = 8;
			this.butClearKeyPassword.Text = "Clear";
			this.butClearKeyPassword.Click += new System.EventHandler(this.butClearKeyPassword_Click);
			// 
			// butRecord
			// 
			this.butRecord.Location = new System.Drawing.Point(368, 16);
			this.butRecord.Name = "butRecord";
			this.butRecord.Size = new System.Drawing.Size(96, 24);
			this.butRecord.TabIndex = 5;
			this.butRecord.Text = "Record";
			this.butRecord.Click += new System.EventHandler(this.butRecord_Click);
			// 
			// lblJoyPad
			// 
			this.lblJoyPad.Location = new System.Drawing.Point(16, 88);
			this.lblJoyPad.Name = "lblJoyPad";
			this.lblJoyPad.Size = new System.Drawing.Size(264, 16);
			this.lblJoyPad.TabIndex = 9;
			this.lblJoyPad.Text = "JoyPad Password :";
			// 
			// lblKeyboard
			// 
			this.lblKeyboard.Location = new System.Drawing.Point(16, 48);
			this.lblKeyboard.Name = "lblKeyboard";
			this.lblKeyboard.Size = new System.Drawing.Size(264, 16);
			this.lblKeyboard.TabIndex = 6;
			this.lblKeyboard.Text = "Keyboard Password :";
			// 
			// timer1
			// 
			this.timer1.Enabled = true;
			this.timer1.Interval = 200;
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// 
			// Configuration
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(498, 464);
			this.Controls.Add(this.grpCombo);
			this.Controls.Add(this.grpPasswordExit);
			this.Controls.Add(this.grpPluginInfo);
			this.Controls.Add(this.butExit);
			this.Controls.Add(this.pictureBox1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.KeyPreview = true;
			this.MaximizeBox = false;
			this.Name = "Configuration";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Configuration";
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Configuration_KeyDown);
			this.grpPluginInfo.ResumeLayout(false);
			this.grpCombo.ResumeLayout(false);
			this.grpPasswordExit.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#region Local Functions
		private void ReadConfig()
		{
			string[] keyboard_array = null;
			string[] joypad_array = null;
			string input, joypadCombo;
			int i;

			// The INI sits beside the plugin assembly, so settings move with the plugin folder.
			IniFile MyIni = new IniFile(Path.Combine(Path.GetDirectoryName(this.GetType().Assembly.Location),"PluginExit.ini"));
			input = MyIni.ReadValue("Keyboard", "Password");
			// An empty value leaves the array null, which means no password.
			if (input != "")
			{
				// The display matches the recording format, for example "1b,41" becomes "1b 41 "
				// with a trailing space.
				txtKeyboard.Text = input.Replace(",", " ") + " ";

				keyboard_array = input.Split(',');
				if (keyboard_array.Length > 0)
				{
					Key_Password = new int[keyboard_array.Length];
					// Each entry is read as hex, so "1b" parses to 27.
					for (i=0; i < keyboard_array.Length; i++)
						Key_Password[i] = int.Parse(keyboard_array[i], System.Globalization.NumberStyles.HexNumber, null);
				}

			}

			input = MyIni.ReadValue("JoyPad", "Password");
			if (input != "")
			{
				txtJoyPad.Text = input.Replace(",", " ") + " ";

				joypad_array = input.Split(',');
				if (joypad_array.Length > 0)
				{
					Joy_Password = new int[joypad_array.Length];
					for (i=0; i < joypad_array.Length; i++)
						Joy_Password[i] = int.Parse(joypad_array[i], System.Globalization.NumberStyles.HexNumber, null);
				}
			}

			// Combo values are comma-separated flags, one per list item by position: "1,0,1"
			// checks items 0 and 2, and an empty value splits to one empty entry that checks
			// nothing.
			input = MyIni.ReadValue("Keyboard", "Combo");
			joypadCombo = MyIni.ReadValue("JoyPad", "Combo");
			keyboard_array = input.Split(',');
			joypad_array = joypadCombo.Split(',');
			if (keyboard_array.Length > 0)
			{
				for (i = 0; i < keyboard_array.Length; i++)
				{
					if (keyboard_array[i] == "1")
						clbKeyboard.SetItemChecked(i, true);
				}
			}

			if (joypad_array.Length > 0)
			{
				for (i = 0; i < joypad_array.Length; i++)
				{
					if (joypad_array[i] == "1")
						clbJoyPad.SetItemChecked(i, true);
				}
			}
		}

		/// <summary>
		/// Mirrors ReadConfig: it writes passwords as two-digit lowercase hex joined by commas (27
		/// becomes "1b"), or an empty string when null, then a 1 or 0 flag for every item of each
		/// list.
		/// </summary>
		private void WriteConfig()
		{
			IniFile MyIni = new IniFile(Path.Combine(Path.GetDirectoryName(this.GetType().Assembly.Location),"PluginExit.ini"));

			string Keyboard_Password = "";
			string JoyPad_Password = "";

			if (Key_Password != null)
			{
				for (int i = 0; i < Key_Password.Length; i++)
				{
					if (i > 0)
						Keyboard_Password += ",";
					Keyboard_Password += Key_Password[i].ToString("x2");
				}
			}

			if (Joy_Password != null)
			{
				for (int i = 0; i < Joy_Password.Length; i++)
				{
					if (i > 0)
						JoyPad_Password += ",";
					JoyPad_Password += Joy_Password[i].ToString("x2");			
				}
			}

			MyIni.WriteValue("Keyboard", "Password",Keyboard_Password);
			MyIni.WriteValue("JoyPad", "Password",JoyPad_Password);

			// The strings are reused to build the combo flag lists.
			Keyboard_Password = "";
			JoyPad_Password = "";

			for (int i = 0; i < clbKeyboard.Items.Count; i++)
			{
				if (i > 0)
				{
					Keyboard_Password += ",";
				}
				if (clbKeyboard.GetItemChecked(i))
					Keyboard_Password += "1";
				else
					Keyboard_Password += "0";
			}

			for (int i = 0; i < clbJoyPad.Items.Count; i++)
			{
				if (i > 0)
				{
					JoyPad_Password += ",";
				}
				if (clbJoyPad.GetItemChecked(i))
					JoyPad_Password += "1";
				else
					JoyPad_Password += "0";
			}

			MyIni.WriteValue("Keyboard", "Combo", Keyboard_Password);
			MyIni.WriteValue("JoyPad", "Combo", JoyPad_Password);
				
		}

		/// <summary>
		/// Advances pos when input equals the expected element; on a mismatch it restarts at 1 if
		/// input equals the first element, otherwise at 0. With password {41,42}, the inputs 41,
		/// 41, 42 give pos 1, then 1, then 2, which equals Length and reports a match. Input 0 and
		/// a null array are ignored. textBox1 shows progress for both keyboard and joypad.
		/// </summary>
		private void Check_Password(int input, ref int[] array, ref int pos)
		{
			if (input != 0 && array != null)
			{
				if (array[pos] == input)
				{
					pos += 1;
					textBox1.Text += input.ToString("x2") + " ";
				}
				else
				{
					if (array[0] == input)
					{
						pos = 1;
						textBox1.Text = input.ToString("x2") + " ";
					}
					else
					{
						pos = 0;
						textBox1.Text = "";
					}
				}

				// After a full match, pos resets so the next sequence starts from the beginning.
				if (pos == array.Length)
				{
					pos = 0;
					textBox1.Text = "";
					MessageBox.Show("Password Match!");
				}
			}
		}

		/// <summary>
		/// Copies the array into one that is one entry longer and puts input last; through ref, the
		/// caller's field gets the new array.
		/// </summary>
		private void ReadNewInput(int input, ref int[] array)
		{
			int[] oldarray;
			int i;

			oldarray = array;
			if (oldarray == null)
			{
				array = new int[1];
			}
			else
			{
				array = new int[oldarray.Length + 1];

				for (i = 0; i < oldarray.Length; i++)
					array[i] = oldarray[i];
			}

			array[array.Length-1] = input;
		}

		/// <summary>
		/// Builds a 256-entry flag array indexed by the key code in column 1 of WinKeyTransTable
		/// for each list item, passes it to DInput, and shows a message when DInput returns true.
		/// Nothing is checked when no item is ticked.
		/// </summary>
		private void CheckKeyboardCombo()
		{
			bool[] keycode = new bool[256];
			if (clbKeyboard.CheckedItems.Count > 0)
			{
				for (int i = 0; i < clbKeyboard.Items.Count; i++)
				{
					if (clbKeyboard.GetItemChecked(i))
						keycode[KeyCodes.WinKeyTransTable[i, 1]] = true;
					else
						keycode[KeyCodes.WinKeyTransTable[i, 1]] = false;
				}
				if (dinput.CheckKeyboardCombo(keycode))
					MessageBox.Show("Keyboard Combo!");
			}
		}

		/// <summary>
		/// Items 0–3 (Up, Right, Down, Left) map to slots 32–35, and item i from 4 on maps to slot
		/// i-4, so "Button 1" at item 4 fills buttons[0].
		/// </summary>
		private void CheckJoyPadCombo()
		{
			bool[] buttons = new bool[36];
			if (clbJoyPad.CheckedItems.Count > 0)
			{
				if (clbJoyPad.GetItemChecked(0))
					buttons[32] = true;
				else
					buttons[32] = false;

				if (clbJoyPad.GetItemChecked(1))
					buttons[33] = true;
				else
					buttons[33] = false;

				if (clbJoyPad.GetItemChecked(2))
					buttons[34] = true;
				else
					buttons[34] = false;

				if (clbJoyPad.GetItemChecked(3))
					buttons[35] = true;
				else
					buttons[35] = false;

				for (int i = 4; i < clbJoyPad.Items.Count; i++)
				{
					if (clbJoyPad.GetItemChecked(i))
						buttons[i-4] = true;
					else
						buttons[i-4] = false;
				}

				if (dinput.CheckJoyPadCombo(buttons))
					MessageBox.Show("JoyPad Combo!");
			}
		}
		#endregion

		#region Events
		private void timer1_Tick(object sender, System.EventArgs e)
		{
			CheckKeyboardCombo();
			CheckJoyPadCombo();

			// Combos are checked on every tick before this; -1 from GetJoyPadButton means no
			// button is pressed.
			int button = dinput.GetJoyPadButton();
			if (button == -1)
				// Nothing pressed so let's leave
				return;

			// Something was pressed
			if (Record)
			{
				ReadNewInput(button, ref Joy_Password);
				txtJoyPad.Text += button.ToString("x2") + " ";
			}
			else
			{
				Check_Password(button, ref Joy_Password, ref Joy_Password_Pos);
			}
			// Toggling Enabled restarts the countdown, so the next poll comes a full 200 ms after
			// the press is handled.
			timer1.Enabled = false;
			timer1.Enabled = true;
		}

		/// <summary>
		/// KeyPreview lets the form see key presses before the focused control; Handled stops the
		/// key from reaching that control.
		/// </summary>
		private void Configuration_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (Record)
			{
				ReadNewInput(e.KeyValue, ref Key_Password);
				txtKeyboard.Text += e.KeyValue.ToString("x2") + " ";
			}
			else
			{
				Check_Password(e.KeyValue, ref Key_Password, ref Key_Password_Pos);
			}
			e.Handled = true;
		}

		/// <summary>
		/// Switches between recording and matching and relabels the button to match.
		/// </summary>
		private void butRecord_Click(object sender, System.EventArgs e)
		{
			if (Record)
			{
				butRecord.Text = "Record";
				Record = false;
			}
			else
			{
				butRecord.Text = "Stop";
				Record = true;
			}
		}

		/// <summary>
		/// Setting null makes WriteConfig store an empty password and makes Check_Password ignore
		/// input; resetting pos keeps it from indexing past a later, shorter array.
		/// </summary>
		private void butClearKeyPassword_Click(object sender, System.EventArgs e)
		{
			Key_Password = null;
			Key_Password_Pos = 0;
			txtKeyboard.Text = "";
		}

		private void butClearJoyPassword_Click(object sender, System.EventArgs e)
		{
			Joy_Password = null;
			Joy_Password_Pos = 0;
			txtJoyPad.Text = "";
		}

		private void butExit_Click(object sender, System.EventArgs e)
		{
			Close();
		}
		#endregion
	}
}
