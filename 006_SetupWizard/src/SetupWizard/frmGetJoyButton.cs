/*
 * Modal dialog that waits for a game controller input and returns it as a code. It opens up to
 * eight attached DirectInput controllers in non-exclusive background mode and polls them every 100
 * ms. Any pressed button, axis pushed past a quarter of its range, or cardinal POV direction sets
 * JoyValue and its text from XmlSection.GetJoyString, then closes. JoyValue stays -1 if the dialog
 * is cancelled or no input is seen.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.DirectX.DirectInput;

namespace SetupWizard
{
	/// <summary>
	/// Waits for a game controller button press.
	/// </summary>

	public class frmGetJoyButton : System.Windows.Forms.Form
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Button btnCancel;
		
		/// <summary>
		/// Button indexes map straight to codes 0..n-1; axes use 200-203 and POV directions
		/// 300-303.
		/// </summary>
		public  int	JoyValue = -1;
		public  string	JoyName = "";
		private int	joyCount;
		private System.Windows.Forms.Timer timerPollJoystick = new System.Windows.Forms.Timer();
		private Device[] joyDevice = new Device[8];
		
		public frmGetJoyButton(string title)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			this.Text = title;

			// Only the first eight devices are opened; joyCount is capped to match so that polling
			// never reads past the array.
			DeviceList joyGameControllerList = Manager.GetDevices(DeviceClass.GameControl, EnumDevicesFlags.AttachedOnly);
			joyCount = joyGameControllerList.Count;
			if (joyCount > 8)
				joyCount = 8;
			int i = 0;
			foreach (DeviceInstance di in joyGameControllerList)
			{
				joyDevice[i] = new Device(di.InstanceGuid);
				joyDevice[i].SetCooperativeLevel(this, CooperativeLevelFlags.NonExclusive | CooperativeLevelFlags.Background);
				joyDevice[i].SetDataFormat(DeviceDataFormat.Joystick);
				joyDevice[i].Acquire();
				i++;
				if (i >= 8) break;
			}
			if (joyCount == 0)
				label1.Text = "No Controller Found";

			timerPollJoystick.Interval = 100;
			timerPollJoystick.Tick += new EventHandler(timerPollJoystick_Tick);
			StartTimer();
		}
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null)
				{
					components.Dispose();
				}
				timerPollJoystick.Dispose();
				foreach (Device device in joyDevice)
				{
					if (device != null)
					{
						device.Unacquire();
						device.Dispose();
					}
				}
			}
			base.Dispose( disposing );
		}
		#region Windows Form Designer generated code
		private void InitializeComponent()
		{
			this.label1 = new System.Windows.Forms.Label();
			this.btnCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.BackColor = System.Drawing.SystemColors.Control;
			this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 18F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label1.Location = new System.Drawing.Point(16, 16);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(264, 80);
			this.label1.TabIndex = 0;
			this.label1.Text = "Press a Button...";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// btnCancel
			// 
			this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnCancel.Location = new System.Drawing.Point(104, 112);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(88, 32);
			this.btnCancel.TabIndex = 1;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// frmGetJoyButton
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(296, 152);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.label1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.KeyPreview = true;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmGetJoyButton";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.TopMost = true;
			this.ResumeLayout(false);
		}
		#endregion

		#region TimerHandler
		private void StartTimer()
		{
			this.timerPollJoystick.Enabled = true;
		}
		private void StopTimer()
		{
			this.timerPollJoystick.Enabled = false;
		}
		/// <summary>
		/// The loops keep going after a match, so within one tick the last match wins. For example,
		/// holding button 0 with the stick pushed left gives 200, not 0. A centred stick near 32767
		/// lies between 16384 and 49151 and sets nothing. The POV directions are 0 up, 9000 right,
		/// 18000 down and 27000 left. Any exception stops polling and shows its message, and the
		/// dialog stays open.
		/// </summary>
		private void timerPollJoystick_Tick(object sender, EventArgs e)
		{
			try 
			{
				for (int x = 0; x < joyCount; x++)
				{
					if (joyDevice[x] != null)
					{
						joyDevice[x].Poll();
						JoystickState state = joyDevice[x].CurrentJoystickState;
						byte[] buttons = state.GetButtons();
						for (int b = 0; b < buttons.Length; b++)
						{
							if (buttons[b] != 0)
							{
								SetJoyValue(b);
							}
						}
						// Axes in the default range 0..65535: 200-203; POV in hundredths of degrees: 300-303.
						if (state.X < 16384) SetJoyValue(200);
						else if (state.X > 49151) SetJoyValue(201);
						if (state.Y < 16384) SetJoyValue(202);
						else if (state.Y > 49151) SetJoyValue(203);
						switch (state.GetPointOfView()[0])
						{
							case 27000: SetJoyValue(300); break;
							case 9000: SetJoyValue(301); break;
							case 0: SetJoyValue(302); break;
							case 18000: SetJoyValue(303); break;
						}
					}
				}
			}
			catch(Exception ex)
			{
				StopTimer();
				MessageBox.Show(ex.Message);
			}
		}
		/// <summary>
		/// Closing from inside the tick does not end the loops; later calls in the same tick
		/// overwrite the value.
		/// </summary>
		private void SetJoyValue(int value)
		{
			JoyValue = value;
			JoyName = XmlSection.GetJoyString(value);
			StopTimer();
			this.Close();
		}
		#endregion

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			StopTimer();
			this.Close();
		}
	}
}
