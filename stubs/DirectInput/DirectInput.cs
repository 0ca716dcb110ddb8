// Stand-in for Managed DirectX's Microsoft.DirectX.DirectInput (Windows-only, not on NuGet).
// Only the members the setup wizard (006) and the exit plugin's DInput (003) call. There is no input
// hardware here: the keyboard exists with no key down and no game controller is attached, unless a
// test sets a device state through TestDevices.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Microsoft.DirectX.DirectInput
{
	public enum DeviceClass { GameControl = 4 }
	public enum EnumDevicesFlags { AttachedOnly = 1 }
	[Flags]
	public enum CooperativeLevelFlags { NonExclusive = 2, Background = 8 }
	public enum DeviceDataFormat { Keyboard, Joystick }
	/// <summary>DirectInput scan code (DIK_*); the keyboard state is indexed by it.</summary>
	public enum Key { }

	public static class SystemGuid
	{
		public static readonly Guid Keyboard = new Guid("6f1d2b61-d5a0-11cf-bfc7-444553540000");
	}

	public class DeviceInstance
	{
		internal DeviceInstance(Guid guid, string name) { InstanceGuid = guid; InstanceName = name; }
		public Guid InstanceGuid { get; private set; }
		public string InstanceName { get; private set; }
	}

	public class DeviceList : IEnumerable
	{
		private readonly List<DeviceInstance> items;
		internal DeviceList(List<DeviceInstance> items) { this.items = items; }
		public int Count { get { return items.Count; } }
		public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
	}

	public static class Manager
	{
		public static DeviceList GetDevices(DeviceClass deviceClass, EnumDevicesFlags flags)
		{
			List<DeviceInstance> list = new List<DeviceInstance>();
			if (deviceClass == DeviceClass.GameControl)
				list.AddRange(TestDevices.Controllers);
			return new DeviceList(list);
		}
	}

	public class JoystickState
	{
		internal int x = 32767, y = 32767;
		internal byte[] buttons = new byte[32];
		/// <summary>Axes in DirectInput's default range 0..65535, centred at 32767.</summary>
		public int X { get { return x; } }
		public int Y { get { return y; } }
		public byte[] GetButtons() { return (byte[])buttons.Clone(); }
		internal int[] pov = { -1, -1, -1, -1 };
		/// <summary>POV hats in hundredths of degrees clockwise from up; -1 when centred.</summary>
		public int[] GetPointOfView() { return (int[])pov.Clone(); }
	}

	public class KeyboardState
	{
		private readonly bool[] keys;
		internal KeyboardState(bool[] keys) { this.keys = keys; }
		public bool this[Key key] { get { return keys[(int)key]; } }
	}

	public class Device
	{
		private readonly Guid guid;
		private DeviceDataFormat format;
		private bool formatSet, acquired;
		private JoystickState polled = new JoystickState();

		public Device(Guid guid)
		{
			if (guid != SystemGuid.Keyboard && !TestDevices.joysticks.ContainsKey(guid))
				throw new ArgumentException("Device not attached: " + guid);
			this.guid = guid;
		}

		public void SetCooperativeLevel(Control parent, CooperativeLevelFlags flags) { SetCooperativeLevel(parent.Handle, flags); }
		public void SetCooperativeLevel(IntPtr hwnd, CooperativeLevelFlags flags) { }

		public void SetDataFormat(DeviceDataFormat df)
		{
			if (acquired)
				throw new InvalidOperationException("Device is acquired");
			format = df;
			formatSet = true;
		}

		public void Acquire()
		{
			if (!formatSet)
				throw new InvalidOperationException("No data format set");
			acquired = true;
		}

		public void Unacquire() { acquired = false; }

		public void Dispose() { acquired = false; }

		/// <summary>Takes the controller's current state; CurrentJoystickState returns the last one polled.</summary>
		public void Poll()
		{
			polled = Copy(Joystick());
		}

		public JoystickState CurrentJoystickState
		{
			get { Joystick(); return polled; }
		}

		public KeyboardState GetCurrentKeyboardState()
		{
			Check(DeviceDataFormat.Keyboard);
			return new KeyboardState((bool[])TestDevices.keys.Clone());
		}

		private JoystickState Joystick()
		{
			Check(DeviceDataFormat.Joystick);
			return TestDevices.joysticks[guid];
		}

		private void Check(DeviceDataFormat df)
		{
			if (!acquired)
				throw new InvalidOperationException("Device not acquired");
			if (format != df)
				throw new InvalidOperationException("Data format is " + format);
		}

		private static JoystickState Copy(JoystickState s)
		{
			JoystickState c = new JoystickState();
			c.x = s.x; c.y = s.y; c.buttons = (byte[])s.buttons.Clone(); c.pov = (int[])s.pov.Clone();
			return c;
		}
	}

	/// <summary>Test hook: attaches game controllers and holds keys, buttons and axes.</summary>
	public static class TestDevices
	{
		internal static readonly List<DeviceInstance> Controllers = new List<DeviceInstance>();
		internal static readonly Dictionary<Guid, JoystickState> joysticks = new Dictionary<Guid, JoystickState>();
		internal static readonly bool[] keys = new bool[256];

		public static Guid AttachGameControl(string name)
		{
			Guid guid = Guid.NewGuid();
			Controllers.Add(new DeviceInstance(guid, name));
			joysticks[guid] = new JoystickState();
			return guid;
		}

		/// <summary>Buttons are 0-based; x and y in 0..65535.</summary>
		public static void SetJoystick(Guid device, int x, int y, params int[] buttonsDown)
		{
			JoystickState s = joysticks[device];
			s.x = x; s.y = y;
			s.buttons = new byte[32];
			foreach (int b in buttonsDown)
				s.buttons[b] = 0x80;
		}

		/// <summary>Sets the first POV hat, in hundredths of degrees (-1: centred).</summary>
		public static void SetPointOfView(Guid device, int pov)
		{
			joysticks[device].pov[0] = pov;
		}

		/// <summary>Sets the held keys by scan code; all others are released.</summary>
		public static void SetKeys(params int[] scanCodesDown)
		{
			Array.Clear(keys, 0, keys.Length);
			foreach (int k in scanCodesDown)
				keys[k] = true;
		}

		/// <summary>Back to no controller and no key down.</summary>
		public static void Reset()
		{
			Controllers.Clear();
			joysticks.Clear();
			SetKeys();
		}
	}
}
