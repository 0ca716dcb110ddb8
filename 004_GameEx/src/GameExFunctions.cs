using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;

namespace GameEx
{
	/// <summary>
	/// A system of the front end: its start-page name, and where and how its games are found.
	/// </summary>
	public class Emulator
	{
		public string TitleText;
		public string RomPath = "";
		public string RomFilter = "";

		public Emulator(string titleText)
		{
			TitleText = titleText;
		}
	}

	/// <summary>
	/// The systems of the profile editor and their game lists: MAME first, then the enabled
	/// [Emulator_N] entries of the front end's GameEx.ini, then Favorites when there are any.
	/// </summary>
	public class GameExFunctions
	{
		public List<Emulator> EmulatorArray = new List<Emulator>();

		public void ReadEmulators()
		{
			IniFile ini = new IniFile(Settings.File.GameExIni);
			EmulatorArray.Clear();
			EmulatorArray.Add(new Emulator("MAME"));
			for (int i = 1; i <= 255; i++)
			{
				string section = "Emulator_" + i;
				string name = ini.ReadValue(section, "StartPageName");
				if (!Convert.StrToBool(ini.ReadValue(section, "Enabled")) || name == "" || name == "MAME" || name == "Favorites")
					continue;
				Emulator emu = new Emulator(name);
				emu.RomPath = ini.ReadValue(section, "RomPath");
				emu.RomFilter = ini.ReadValue(section, "ROMFilter");
				EmulatorArray.Add(emu);
			}
			if (Global.Favorites.FavoriteArray.Count > 0)
				EmulatorArray.Add(new Emulator("Favorites"));
		}

		/// <summary>
		/// MAME: "Default", then the description of each game in MameXml.GameArray, in order.
		/// Favorites: each favourite's game key. Other systems: "Default", then the ROM file names
		/// (without extension) matching the ROM filter in the ROM folders.
		/// </summary>
		public string[] GetGameList(int systemIndex)
		{
			Emulator emu = EmulatorArray[systemIndex];
			List<string> list = new List<string>();
			if (emu.TitleText == "Favorites")
			{
				foreach (Favorites.FavoriteNode f in Global.Favorites.FavoriteArray)
					list.Add(f.GameName);
				return list.ToArray();
			}

			list.Add("Default");
			if (emu.TitleText == "MAME")
			{
				foreach (MameXml.GameNode g in Global.MameXml.GameArray)
					list.Add(g.Description);
				return list.ToArray();
			}

			List<string> games = new List<string>();
			string filters = emu.RomFilter == "" ? "*.*" : emu.RomFilter;
			foreach (string folder in emu.RomPath.Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
			{
				if (!Directory.Exists(folder))
					continue;
				foreach (string filter in filters.Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
					foreach (string file in Directory.GetFiles(folder, filter.Trim()))
						if (!games.Contains(Path.GetFileNameWithoutExtension(file)))
							games.Add(Path.GetFileNameWithoutExtension(file));
			}
			games.Sort(StringComparer.OrdinalIgnoreCase);
			list.AddRange(games);
			return list.ToArray();
		}
	}

	/// <summary>
	/// The MAME game list, read from a MAME XML list ("-listxml": &lt;machine&gt; or, in older
	/// lists, &lt;game&gt; elements with a name and a description).
	/// </summary>
	public class MameXml
	{
		public class GameNode
		{
			public string Name;
			public string Description;
		}

		public List<GameNode> GameArray = new List<GameNode>();

		public void ReadGameList(string fileName)
		{
			GameArray.Clear();
			if (!File.Exists(fileName))
				return;
			XmlReaderSettings settings = new XmlReaderSettings();
			settings.DtdProcessing = DtdProcessing.Ignore;
			using (XmlReader reader = XmlReader.Create(fileName, settings))
			{
				GameNode game = null;
				while (reader.Read())
				{
					if (reader.NodeType != XmlNodeType.Element)
						continue;
					if (reader.Depth == 1 && (reader.Name == "machine" || reader.Name == "game"))
					{
						game = new GameNode();
						game.Name = reader.GetAttribute("name");
						game.Description = game.Name;
						GameArray.Add(game);
					}
					else if (reader.Depth == 2 && reader.Name == "description" && game != null)
						game.Description = reader.ReadElementContentAsString();
				}
			}
		}
	}

	/// <summary>
	/// The favourite games, each with the system it belongs to, from Settings.File.Favorites:
	/// [Favorites] Item1=&lt;system&gt;,&lt;game&gt; and so on. The game is the system's profile key
	/// (for MAME the ROM name).
	/// </summary>
	public class Favorites
	{
		public class FavoriteNode
		{
			public string EmuName;
			public string GameName;
		}

		public List<FavoriteNode> FavoriteArray = new List<FavoriteNode>();

		public void ReadFavorites()
		{
			IniFile ini = new IniFile(Settings.File.Favorites);
			FavoriteArray.Clear();
			foreach (IniKey key in ini.EnumerateSectionArrayList("Favorites"))
			{
				int comma = key.Value.IndexOf(',');
				if (comma <= 0)
					continue;
				FavoriteNode f = new FavoriteNode();
				f.EmuName = key.Value.Substring(0, comma);
				f.GameName = key.Value.Substring(comma + 1);
				FavoriteArray.Add(f);
			}
		}
	}
}
