using System;
using Microsoft.DirectX.DirectInput;

namespace GameEx
{
	/// <summary>
	/// Reads the keyboard and the first attached game controller through DirectInput. A device that
	/// cannot be opened is left out and reads as nothing held.
	/// </summary>
	public class DInput
	{
		private Device keyboard;
		private Device joypad;

		public DInput(IntPtr hWnd)
		{
			try
			{
				keyboard = Open(SystemGuid.Keyboard, hWnd, DeviceDataFormat.Keyboard);
			}
			catch (Exception)
			{
				keyboard = null;
			}

			try
			{
				foreach (DeviceInstance di in Manager.GetDevices(DeviceClass.GameControl, EnumDevicesFlags.AttachedOnly))
				{
					joypad = Open(di.InstanceGuid, hWnd, DeviceDataFormat.Joystick);
					break;
				}
			}
			catch (Exception)
			{
				joypad = null;
			}
		}

		private static Device Open(Guid guid, IntPtr hWnd, DeviceDataFormat format)
		{
			Device device = new Device(guid);
			device.SetCooperativeLevel(hWnd, CooperativeLevelFlags.NonExclusive | CooperativeLevelFlags.Background);
			device.SetDataFormat(format);
			device.Acquire();
			return device;
		}

		/// <summary>
		/// True when every flagged key is held; keys is indexed by DirectInput scan code.
		/// </summary>
		public bool CheckKeyboardCombo(bool[] keys)
		{
			if (keyboard == null)
				return false;

			KeyboardState state = keyboard.GetCurrentKeyboardState();
			for (int i = 0; i < keys.Length; i++)
			{
				if (keys[i] && !state[(Key)i])
					return false;
			}
			return true;
		}

		/// <summary>
		/// True when every flagged input is held: slots 0 to 31 are buttons 1 to 32, slots 32 to 35
		/// Up, Right, Down and Left.
		/// </summary>
		public bool CheckJoyPadCombo(bool[] buttons)
		{
			if (joypad == null)
				return false;

			bool[] held = JoyPadState();
			for (int i = 0; i < buttons.Length; i++)
			{
				if (buttons[i] && !held[i])
					return false;
			}
			return true;
		}

		/// <summary>
		/// The first held input as its slot (see CheckJoyPadCombo) plus one, so that no input reads as
		/// 0, which the password check ignores; -1 when nothing is held.
		/// </summary>
		public int GetJoyPadButton()
		{
			if (joypad == null)
				return -1;

			bool[] held = JoyPadState();
			for (int i = 0; i < held.Length; i++)
			{
				if (held[i])
					return i + 1;
			}
			return -1;
		}

		private bool[] JoyPadState()
		{
			bool[] held = new bool[36];
			joypad.Poll();
			JoystickState state = joypad.CurrentJoystickState;
			byte[] buttons = state.GetButtons();
			for (int i = 0; i < 32 && i < buttons.Length; i++)
				held[i] = buttons[i] != 0;

			// The axes run 0 to 65535; a quarter off centre counts as a direction. So does the first
			// hat (hundredths of a degree clockwise from up, -1 centred), diagonals as both directions.
			int pov = state.GetPointOfView()[0];
			bool hat = pov != -1;
			held[32] = state.Y < 16384 || hat && (pov >= 31500 || pov <= 4500);
			held[33] = state.X > 49151 || hat && pov >= 4500 && pov <= 13500;
			held[34] = state.Y > 49151 || hat && pov >= 13500 && pov <= 22500;
			held[35] = state.X < 16384 || hat && pov >= 22500 && pov <= 31500;
			return held;
		}
	}
}
