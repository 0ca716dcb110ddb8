using System;
using System.Collections.Generic;
using System.IO;

namespace GameEx
{
	/// <summary>
	/// What the plugin does on one front-end or MAME event: text to a display, LEDs, speech or a
	/// sample.
	/// </summary>
	public class EventNode
	{
		public enum SystemType { GameEx, Mame }

		public string Name;
		public bool Enabled;
		public string Device = "<All>";
		public string Value = "";
	}

	/// <summary>The event lists of one system (MAME uses only LCD and LED).</summary>
	public class EventSet
	{
		public List<EventNode> LCDEventArray = new List<EventNode>();
		public List<EventNode> LEDEventArray = new List<EventNode>();
		public List<EventNode> SpeechEventArray = new List<EventNode>();
		public List<EventNode> SampleEventArray = new List<EventNode>();
	}

	/// <summary>
	/// The six event lists, stored in Settings.File.Events: one section per list ("GameEx.LCD",
	/// "Mame.LED", ...), key = event name, value "enabled,device,value" (the value may hold commas).
	/// </summary>
	public class Events
	{
		public EventSet GameEx = new EventSet();
		public EventSet Mame = new EventSet();

		private static readonly Random random = new Random();

		private List<EventNode>[] Lists()
		{
			return new List<EventNode>[] { GameEx.LCDEventArray, GameEx.LEDEventArray, GameEx.SpeechEventArray,
				GameEx.SampleEventArray, Mame.LCDEventArray, Mame.LEDEventArray };
		}

		private static readonly string[] Sections = { "GameEx.LCD", "GameEx.LED", "GameEx.Speech", "GameEx.Sample", "Mame.LCD", "Mame.LED" };

		public void ReadEvents()
		{
			IniFile ini = new IniFile(Settings.File.Events);
			List<EventNode>[] lists = Lists();
			for (int i = 0; i < lists.Length; i++)
			{
				lists[i].Clear();
				foreach (IniKey key in ini.EnumerateSectionArrayList(Sections[i]))
				{
					string[] f = key.Value.Split(new char[] { ',' }, 3);
					EventNode node = new EventNode();
					node.Name = key.Key;
					node.Enabled = Convert.StrToBool(f[0]);
					if (f.Length > 1)
						node.Device = f[1];
					if (f.Length > 2)
						node.Value = f[2];
					lists[i].Add(node);
				}
			}
		}

		public void WriteEvents()
		{
			IniFile ini = new IniFile(Settings.File.Events);
			List<EventNode>[] lists = Lists();
			for (int i = 0; i < lists.Length; i++)
				foreach (EventNode node in lists[i])
					ini.WriteValue(Sections[i], node.Name, node.Enabled + "," + node.Device + "," + node.Value);
		}

		/// <summary>
		/// Carries out every enabled event of that name in the system's lists.
		/// </summary>
		public void PlayEvent(EventNode.SystemType system, string name)
		{
			EventSet set = system == EventNode.SystemType.GameEx ? GameEx : Mame;

			foreach (EventNode node in set.LCDEventArray)
				if (node.Enabled && node.Name == name)
					Global.LCDFunctions.SendLCDText(null, node.Device, node.Value);

			foreach (EventNode node in set.LEDEventArray)
			{
				if (!node.Enabled || node.Name != name)
					continue;
				if (system == EventNode.SystemType.Mame)
					Global.LEDFunctions.LightControl(node.Device, node.Value);
				else
				{
					string file = node.Value;
					if (file == "<Random>")
						file = RandomItem(Global.LWAXXml.GetLWAXFileList(Settings.Folder.LWAX));
					if (file != null)
						Global.LEDAttract.PlayLWAX(node.Device, Path.Combine(Settings.Folder.LWAX, file));
				}
			}

			foreach (EventNode node in set.SpeechEventArray)
				if (node.Enabled && node.Name == name)
					Global.Speech.Speak(null, node.Value);

			foreach (EventNode node in set.SampleEventArray)
			{
				if (!node.Enabled || node.Name != name)
					continue;
				string file = node.Value;
				if (file == "<Random>")
					file = RandomItem(Global.Sample.GetSampleFileList(Settings.Folder.Samples));
				if (file != null)
					Global.Sample.PlaySound(null, file);
			}
		}

		private static string RandomItem(string[] items)
		{
			return items.Length == 0 ? null : items[random.Next(items.Length)];
		}
	}
}
