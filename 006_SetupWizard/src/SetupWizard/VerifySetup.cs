/*
 * Builds the wizard's verification page: a rich text box showing a report, a Print button and a
 * Verify Setup button, all added to the shared Global.MainPanel. Clicking Verify Setup clears the
 * report, then walks the XML-defined sections in SectionArray. For each setting of a recognised
 * type it reads the matching key from the Settings.Files.GameExIni file and checks that the named
 * file or folder exists, or that it holds files. Section headings are appended in blue and each
 * failure in red, so a clean setup shows only headings and "Finished!". Every change to the box is
 * copied as RTF into Global.VerifyText, and the constructor reloads it, so the report survives the
 * page being rebuilt.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.IO;

namespace SetupWizard
{
	/// <summary>
	/// Owns the three controls it creates. Dispose only sets the disposed flag; the controls stay
	/// in Global.MainPanel.
	/// </summary>
	public class VerifySetup : IDisposable
	{
		private bool disposed = false;
		/// <summary>
		/// Sections and settings loaded from XML; their Mode, Name and setting Type decide what
		/// butVerify_Click checks.
		/// </summary>
		private XmlSectionArray SectionArray;
		private RichTextBox rtbVerify;
		private Button butPrint;
		private Button butVerify;
		/// <summary>
		/// Ends every report line, so each heading or failure sits on its own line.
		/// </summary>
		private string _newLine = Environment.NewLine;

		#region IDispose
		public void Dispose()
		{
			Dispose(true);
			System.GC.SuppressFinalize(this);
		}

		private void Dispose(bool disposing)
		{
			if (!this.disposed)
			{
				

			}
			disposed = true;
		}
		#endregion

		/// <summary>
		/// Requires Global.MainPanel to exist, since the new controls are added to it at the end.
		/// </summary>
		public VerifySetup(XmlSectionArray section)
		{
			SectionArray = section;

			rtbVerify = new RichTextBox();
			rtbVerify.Location = new Point(32, 70);

			rtbVerify.Multiline = true;
			rtbVerify.WordWrap = false;
			rtbVerify.AcceptsTab = true;
			rtbVerify.ScrollBars = RichTextBoxScrollBars.ForcedBoth;
			rtbVerify.Size = new Size(408, 280);
			rtbVerify.SelectionFont = new Font("Courier", 10, FontStyle.Regular);
			rtbVerify.SelectionColor = Color.Black;
			// Restores the last report kept in Global.VerifyText.
			rtbVerify.Rtf = Global.VerifyText;
			// Attached only after Rtf is restored, so loading the saved report does not run the
			// write-back handler.
			rtbVerify.TextChanged += new EventHandler(rtbVerify_TextChanged);

			butPrint = new Button();
			butPrint.FlatStyle = FlatStyle.System;
			butPrint.Location = new Point(32, 352);
			butPrint.Name = "butPrint";
			butPrint.Size = new Size(72, 24);
			butPrint.Text = "Print...";
			butPrint.Click += new EventHandler(butPrint_Click);

			butVerify = new Button();
			butVerify.FlatStyle = FlatStyle.System;
			butVerify.Location = new Point(112, 352);
			butVerify.Name = "butVerify";
			butVerify.Size = new Size(328, 24);
			butVerify.Text = "Verify Setup";
			butVerify.Click += new EventHandler(butVerify_Click);

			Global.MainPanel.Controls.Add(rtbVerify);
			Global.MainPanel.Controls.Add(butPrint);
			Global.MainPanel.Controls.Add(butVerify);
		}

		/// <summary>
		/// Runs on every AppendText and on Clear, not only on user edits.
		/// </summary>
		private void rtbVerify_TextChanged(object sender, EventArgs e)
		{
			// Keeps Global.VerifyText in step with the box, so a Clear also empties the stored
			// report.
			Global.VerifyText = rtbVerify.Rtf;

			// Moving the caret to the end keeps the newest line in view. It also leaves an empty
			// selection at the end, which the next SelectionColor then colours before text is
			// appended.
			rtbVerify.SelectionLength = 0;
			rtbVerify.SelectionStart = rtbVerify.Text.Length;
			rtbVerify.ScrollToCaret();
		}

		/// <summary>
		/// Prints rtbVerify.Text, the plain text, so the blue and red colouring does not reach the
		/// page. Nothing is printed unless SetPrinterSettings returns true.
		/// </summary>
		private void butPrint_Click(object sender, EventArgs e)
		{
			PrintTextBox printer = new PrintTextBox();

			if (printer.SetPrinterSettings() == true)
			{
				printer.Print(rtbVerify.Text);
			}
		}

		private void butVerify_Click(object sender, EventArgs e)
		{
			IniFile inifile = new IniFile(Settings.Files.GameExIni);
			// Clearing fires TextChanged, which also resets Global.VerifyText before the new
			// report is built.
			rtbVerify.Clear();
			string sValue;
			string sPath;
			string sPathList;

			// Sections are also skipped when Mode is "Basic", "Custom" or "Search", or when the
			// name contains "?". Only the remaining sections get a heading and checks.
			foreach (XmlSection _section in SectionArray.SectionArray)
			{
				// Dont process "All" settings section xml
				if (_section.Mode != "All" && _section.Mode != "Basic" && _section.Mode != "Custom" && _section.Mode != "Search" && _section.Name.LastIndexOf("?") == -1)
				{
					rtbVerify.SelectionColor = Color.Blue;
					rtbVerify.AppendText("Verifying " + _section.Name + "..." + _newLine);

					foreach (XmlSetting _setting in _section.SettingArray)
					{
						// Type is compared in lower case, so "FilePath" and "filepath" both match.
						// Types not listed here produce no check and no output.
						switch (_setting.Type.ToLower())
						{
							case "filepath":
								sValue = inifile.ReadValue(_setting.IniSection, _setting.IniName);
								CheckFileExists(_setting.Name, sValue);
								break;
							// Both folder types get the same two checks: the folder must exist,
							// and at least one file must match "*.*".
							case "mamefolder":
							case "folder":
								sPath = inifile.ReadValue(_setting.IniSection, _setting.IniName);
								CheckPathExists(_setting.Name, sPath);
								CheckFileCount(_setting.Name, sPath, "*.*");
								break;
							// The value is a semicolon-separated list, and each entry is checked
							// the way a single folder is.
							case "multifolder":
								sPathList = inifile.ReadValue(_setting.IniSection, _setting.IniName);
								CheckMultiPathExists(_setting.Name, sPathList);
								CheckMultiFileCount(_setting.Name, sPathList, "*.*");
								break;
							// These two types read no key from the setting itself. They scan
							// fixed, numbered ini sections or keys.
							case "externalappssetup":
								CheckExternalAppsPaths();
								break;
							case "emulatorselection":
								CheckEmulatorPaths();
								break;
						}
					}
				}
			}

			// Finished
			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Finished!" + this._newLine);
		}

		// Audio Tab
		private void CheckAudioPaths()
		{
			string sValue;
			string sPath;
			string sPathList;
			
			IniFile inifile = new IniFile(Settings.Files.GameExIni);
			
			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Audio..." + this._newLine);
			
			sValue = inifile.ReadValue("General", "JukeBoxMode");
			switch (StringToInt(sValue))
			{
				case 1:
				case 2:
					sPathList = inifile.ReadValue("General", "MusicPlayList");
					// MusicPlayList is checked as one folder, not split on ';'.
					CheckPathExists("Audio Files (if not Media Player)", sPathList);
					break;
			}
			
			sValue = inifile.ReadValue("General", "EnableAmbiance");
			if (StringToBool(sValue) == true)
			{
				sPath = inifile.ReadValue("General", "AmbianceFile");
				CheckFileExists("Arcade Ambiance MP3", sPath);
			}
		}

		// Video Tab
		private void CheckVideoPaths()
		{
			string sValue;
			string sPathList;
			
			IniFile inifile = new IniFile(Settings.Files.GameExIni);
			
			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Video/Movie..." + this._newLine);
			
			sValue = inifile.ReadValue("General", "ShowVideos");
			if (StringToBool(sValue) == true)
			{
				sPathList = inifile.ReadValue("General", "VideoPath");
				CheckMultiPathExists("Video Path/s", sPathList);
			}
		}

		/// <summary>
		/// Reads from the [Pictures] section rather than [General]. Paths is checked only when
		/// PicturesEnabled is "true".
		/// </summary>
		private void CheckPicturePaths()
		{
			string sValue;
			string sPathList;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Picture/Slideshow..." + this._newLine);

			sValue = inifile.ReadValue("Pictures", "PicturesEnabled");
			if (StringToBool(sValue) == true)
			{
				sPathList = inifile.ReadValue("Pictures", "Paths");
				CheckMultiPathExists("Picture Path/s", sPathList);
			}
		}

		// DVD Tab
		private void CheckDVDPaths()
		{
			string sEnableDVD;
			string sEnableDVDDisk;
			string sPathList;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying DVD..." + this._newLine);

			sEnableDVD = inifile.ReadValue("DVD", "EnableDVD");
			sEnableDVDDisk = inifile.ReadValue("DVD", "EnableDVDDisk");
			if (StringToBool(sEnableDVD) == true && StringToBool(sEnableDVDDisk) == true)
			{
				sPathList = inifile.ReadValue("DVD", "DVDPath");
				CheckMultiPathExists("DVD from Disk Path/s", sPathList);
			}
		}

		// Karaoke Tab
		private void CheckKaraokePaths()
		{
			string sValue;
			string sPath;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Karaoke..." + this._newLine);

			sValue = inifile.ReadValue("Karaoke", "Enabled");
			if (StringToBool(sValue) == true)
			{
				sPath = inifile.ReadValue("Karaoke", "Path");
				CheckPathExists("Path to CDG/MP3 Files", sPath);
			}
		}

		// Attract Tab
		private void CheckAttractPaths()
		{
			string sValue;
			string sPath;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Attract/Screensaver..." + this._newLine);

			sValue = inifile.ReadValue("General", "AttractVideosEnabled");
			if (StringToBool(sValue) == true)
			{
				sPath = inifile.ReadValue("General", "AttractVideosPath");
				CheckPathExists("Videos Path", sPath);
			}
		}

		// MAME Tab
		private void CheckMamePaths()
		{
			string sValue;
			string sMamePath;
			string sPath;
			string sPathList;
			string sFilename;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Mame..." + this._newLine);

			sMamePath = inifile.ReadValue("General", "MAMEPath");
			CheckPathExists("Mame Path", sMamePath);
			sValue = inifile.ReadValue("General", "MAMEEXE");
			// The executable name is resolved against MAMEPath; if MAMEEXE is itself rooted,
			// Path.Combine returns it unchanged.
			CheckFileExists("MAME EXE", Path.Combine(sMamePath, sValue));

			sPathList = inifile.ReadValue("General", "ROMPATH");
			CheckMultiPathExists("Rom Path/s", sPathList);
			// ROMPATH may list several folders, and each must exist and hold at least one file.
			CheckMultiFileCount("Rom Path/s", sPathList, "*.*");

			sPath = inifile.ReadValue("General", "snappath");
			CheckPathExists("Snap Path", sPath);

			sPath = inifile.ReadValue("General", "AVISnapPath");
			CheckPathExists("Video Snap Path", sPath);

			sPath = inifile.ReadValue("General", "flyerpath");
			CheckPathExists("Flyer Path", sPath);

			sPath = inifile.ReadValue("General", "cabinetpath");
			CheckPathExists("Cabinet Image Path", sPath);

			sPath = inifile.ReadValue("General", "Marqueepath");
			CheckPathExists("Marquee path", sPath);

			sPath = inifile.ReadValue("General", "Panelpath");
			CheckPathExists("Panel path", sPath);

			sPath = inifile.ReadValue("General", "Titlepath");
			CheckPathExists("Title path", sPath);

			sPath = inifile.ReadValue("General", "ICONpath");
			CheckPathExists("ICON path", sPath);

			sPath = inifile.ReadValue("General", "ManualPath");
			CheckPathExists("Manual path", sPath);

			sPath = inifile.ReadValue("General", "CustomMAMEFolderPath");
			CheckPathExists("Custom Lists Path", sPath);

			sFilename = inifile.ReadValue("General", "MAMEFavoritesini");
			CheckFileExists("Favorites File", sFilename);

			sFilename = inifile.ReadValue("General", "ShellBeforeLaunch");
			// This guard is needed because combining MAMEPath with an empty name yields the folder
			// itself. File.Exists would report that as a missing file.
			if (sFilename != "")
			{
				CheckFileExists("Run on Launch", Path.Combine(sMamePath, sFilename));
			}
			sFilename = inifile.ReadValue("General", "ShellOnExit");
			if (sFilename != "")
			{
				CheckFileExists("Run on Exit", Path.Combine(sMamePath, sFilename));
			}
		}

		// AdvanceMame Tab
		private void CheckAdvanceMamePaths()
		{
			string sValue;
			string sPath;
			string sFilename;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying AdvanceMame..." + this._newLine);

			sValue = inifile.ReadValue("General", "UseAdvanceMame");
			if (StringToBool(sValue) == true)
			{
				sPath = inifile.ReadValue("General", "AdvanceMAMEPATH");
				CheckPathExists("AdvanceMAME Path", sPath);

				sFilename = inifile.ReadValue("General", "AdvanceMAMEEXE");
				if (sFilename != "")
				{
					CheckFileExists("AdvanceMAME EXE", Path.Combine(sPath, sFilename));
				}
			}
		}

		// Zinc Tab
		private void CheckZincPaths()
		{
			string sValue;
			string sPath;
			string sFilename;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Zinc..." + this._newLine);

			sValue = inifile.ReadValue("General", "UseZinc");
			if (StringToBool(sValue) == true)
			{
				sPath = inifile.ReadValue("General", "ZincPATH");
				CheckPathExists("Zinc Path", sPath);

				sFilename = inifile.ReadValue("General", "ZincEXE");
				if (sFilename != "")
				{
					CheckFileExists("Zinc EXE", Path.Combine(sPath, sFilename));
				}
			}
		}

		// Model2 Tab
		private void CheckModel2Paths()
		{
			string sValue;
			string sPath;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Model2..." + this._newLine);

			sValue = inifile.ReadValue("General", "UseModel2");
			if (StringToBool(sValue) == true)
			{
				sPath = inifile.ReadValue("General", "Model2PATH");
				CheckPathExists("Model 2 Path", sPath);
			}
		}

		// Daphne Tab
		private void CheckDaphnePaths()
		{
			string sValue;
			string sPath;
			string sFilename;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Daphne..." + this._newLine);

			sValue = inifile.ReadValue("Daphne", "UseDaphne");
			if (StringToBool(sValue) == true)
			{
				sPath = inifile.ReadValue("Daphne", "DaphnePath");
				CheckPathExists("Daphne Path", sPath);

				sFilename = inifile.ReadValue("Daphne", "DaphneEXE");
				if (sFilename != "")
				{
					CheckFileExists("Daphne EXE", Path.Combine(sPath, sFilename));
				}

				sPath = inifile.ReadValue("Daphne", "DaphneSNAP");
				CheckPathExists("Daphne Snap/Video Path", sPath);

				sPath = inifile.ReadValue("Daphne", "DaphneFlyer");
				CheckPathExists("Daphne Flyer Image Path", sPath);

				sPath = inifile.ReadValue("Daphne", "DaphneCabinet");
				CheckPathExists("Daphne Cabinet Image Path", sPath);

				sPath = inifile.ReadValue("Daphne", "DaphneTitle");
				CheckPathExists("Daphne Title Image Path", sPath);

				sPath = inifile.ReadValue("Daphne", "DaphneMarquee");
				CheckPathExists("Daphne Marquee Image Path", sPath);

				sPath = inifile.ReadValue("Daphne", "DaphnePanel");
				CheckPathExists("Daphne Panel Image Path", sPath);

			}
		}

		// Emulator Tabs
		private void CheckEmulatorPaths()
		{
			string sSection;
			string sValue;
			string sName;
			string sPath;
			string sCurrentTheme;
			string sLogoImage;
			string sFilename;
			string sPathList;
			string sMapFile;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			for (int i = 0; i < 255; i++)
			{
				sSection = "Emulator_" + (i + 1).ToString(); ;
				sValue = inifile.ReadValue(sSection, "Enabled");
				if (StringToBool(sValue) == true)
				{
					sName = inifile.ReadValue(sSection, "STARTPAGENAME");
					rtbVerify.SelectionColor = Color.Blue;
					rtbVerify.AppendText("Verifying Emulator " + (i + 1).ToString() + ": " + sName + "..." + this._newLine);
					
					sCurrentTheme = inifile.ReadValue("General", "Theme");
					
					sLogoImage = inifile.ReadValue(sSection, "StartPageLogo");
					if (sLogoImage != "")
					{
						// The logo is looked up in the current theme, for example
						// Themes\<Theme>\MEDIA\LOGOS\<StartPageLogo>.png.
						CheckFileExists("Logo", Path.Combine(Path.Combine(Path.Combine(Settings.Folders.Themes, sCurrentTheme), @"MEDIA\LOGOS"), sLogoImage + ".png"));
					}

					sPath = inifile.ReadValue(sSection, "WorkingPath");
					CheckPathExists("Working Path", sPath);

					sPathList = inifile.ReadValue(sSection, "RomPath");
					// RomPath is tested as a single folder here, not split on ';'.
					CheckPathExists("ROM Path", sPathList);

					sFilename = inifile.ReadValue(sSection, "ROMFilter");
					// ROMFilter may list several patterns. For "*.zip;*.7z", RomPath is counted
					// once per pattern, and an empty filter falls back to "*.*".
					CheckFileCountMultiWildcard("ROMFilter", sPathList, sFilename);

					sPath = inifile.ReadValue(sSection, "SnapPath");
					CheckPathExists("Snap/Video Path", sPath);

					sPath = inifile.ReadValue(sSection, "TitlePath");
					CheckPathExists("Title Snap Path", sPath);

					sPath = inifile.ReadValue(sSection, "BoxPath");
					CheckPathExists("Box Art Path", sPath);

					sPath = inifile.ReadValue(sSection, "CartPath");
					CheckPathExists("Cartridge Art Path", sPath);

					sPath = inifile.ReadValue(sSection, "ManualPath");
					CheckPathExists("Game Manuals Path", sPath);

					sMapFile = inifile.ReadValue(sSection, "MAPFile");
					if (sMapFile != "")
					{
						// A value with a directory part is used as given plus ".map". A bare name
						// such as "snes" resolves to CONFIG\snes.map under
						// Application.StartupPath.
						if (ContainsPath(sMapFile) == true)
						{
							CheckFileExists("Map File", sMapFile + ".map");
						}
						else
						{
							CheckFileExists("Map File", Path.Combine(Path.Combine(Application.StartupPath, "CONFIG"), sMapFile + ".map"));
						}
					}
				}
			}
		}

		// External Applications Tabs
		private void CheckExternalAppsPaths()
		{
			string sSection;
			string sValue;
			string sName;
			string sPath;
			string sCurrentTheme;
			string sImage;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			for (int i = 0; i < 25; i++)
			{
				sValue = inifile.ReadValue("ExternalApplications", "Enabled_" + (i + 1).ToString());
				if (StringToBool(sValue) == true)
				{
					sName = inifile.ReadValue("ExternalApplications", "name_" + (i + 1).ToString());
					rtbVerify.SelectionColor = Color.Blue;
					rtbVerify.AppendText("Verifying External App " + (i + 1).ToString() + ": " + sName + "..." + this._newLine);

					sPath = inifile.ReadValue("ExternalApplications", "path_" + (i + 1).ToString());
					CheckPathExists("Path", sPath);

					sCurrentTheme = inifile.ReadValue("General", "Theme");

					sImage = inifile.ReadValue("ExternalApplications", "snap_" + (i + 1).ToString());
					if (sImage != "")
					{
						CheckFileExists("Snap/Logo", Path.Combine(Path.Combine(Path.Combine(Settings.Folders.Themes, sCurrentTheme), @"MEDIA\LOGOS"), sImage + ".png"));
					}
				}
			}
		}

		// Tweaks/Performance
		private void CheckTweaksPerformancePaths()
		{
			string sValue;

			IniFile inifile = new IniFile(Settings.Files.GameExIni);

			rtbVerify.SelectionColor = Color.Blue;
			rtbVerify.AppendText("Verifying Tweaks/Performance..." + this._newLine);

			sValue = inifile.ReadValue("General", "LaunchOnStart");
			CheckFileExists("Launch On Startup", sValue);
			
			sValue = inifile.ReadValue("General", "LaunchOnStartNoWait");
			CheckFileExists("Launch On Startup dont wait", sValue);

			sValue = inifile.ReadValue("General", "LaunchOnExit");
			CheckFileExists("Launch On Exit", sValue);

			sValue = inifile.ReadValue("General", "LaunchOnExitNoWait");
			CheckFileExists("Launch On Exit dont wait", sValue);
		}

		// Helper functions

		private bool ContainsPath(string path)
		{
			// GetFileName strips any directory part. "C:\maps\snes" gives "snes", which differs
			// and returns true, while a bare "snes" returns false.
			if (Path.GetFileName(path) != path)
			{
				return true;
			}

			return false;
		}

		/// <summary>
		/// Reports in red when the folder has no file matching the wildcard. An empty path adds
		/// nothing, and an empty wildcard becomes "*.*".
		/// </summary>
		private void CheckFileCount(string name, string path, string wildcard)
		{
			if (path == "" || path == null) return;
			if (wildcard == "") wildcard = "*.*";

			if (FileIO.GetFileCount(path, wildcard) == 0)
			{
				rtbVerify.SelectionColor = Color.Red;
				// The eight leading spaces indent failures under their blue section heading.
				rtbVerify.AppendText("        " + name + " (" + wildcard + "): No files found in \"" + path + "\"." + _newLine);
			}
		}

		/// <summary>
		/// An empty or null path means the setting is unused, so nothing is written. Only a missing
		/// folder produces a red line.
		/// </summary>
		private void CheckPathExists(string name, string path)
		{
			if (path == "" || path == null) return;

			if (Directory.Exists(path) == false)
			{
				rtbVerify.SelectionColor = Color.Red;
				rtbVerify.AppendText("        " + name + ": \"" + path + "\" does not exist." + _newLine);
			}
		}

		/// <summary>
		/// Same rule as CheckPathExists, but it tests for a file rather than a folder.
		/// </summary>
		private void CheckFileExists(string name, string path)
		{
			if (path == "" || path == null) return;

			if (File.Exists(path) == false)
			{
				rtbVerify.SelectionColor = Color.Red;
				rtbVerify.AppendText("        " + name + ": \"" + path + "\" does not exist." + _newLine);
			}
		}

		private void CheckMultiPathExists(string name, string path)
		{
			String[] subpaths;

			if (path == "" || path == null) return;

			// With no ';' the value is one folder, so it is checked directly.
			if (path.IndexOf(";") == -1)
			{
				CheckPathExists(name, path);
				return;
			}

			// Splitting "C:\a;C:\b;" gives "C:\a", "C:\b" and "". The empty piece is ignored by
			// CheckPathExists, so a trailing ';' adds no report line.
			subpaths = path.Split(';');
			foreach (string subpath in subpaths)
			{
				CheckPathExists(name, subpath);
			}
		}

		/// <summary>
		/// Follows the same splitting rules as CheckMultiPathExists, but it counts matching files
		/// in each folder instead of testing existence.
		/// </summary>
		private void CheckMultiFileCount(string name, string path, string wildcard)
		{
			String[] subpaths;

			if (path == "" || path == null) return;

			if (path.IndexOf(";") == -1)
			{
				CheckFileCount(name, path, wildcard);
				return;
			}

			subpaths = path.Split(';');
			foreach (string subpath in subpaths)
			{
				CheckFileCount(name, subpath, wildcard);
			}
		}

		/// <summary>
		/// Splits the wildcard rather than the path: one folder is counted once per pattern, and
		/// each pattern with no match gets its own red line.
		/// </summary>
		private void CheckFileCountMultiWildcard(string name, string path, string wildcard)
		{
			String[] subwildcards;

			if (path == "" || path == null) return;

			if (wildcard.IndexOf(";") == -1)
			{
				CheckFileCount(name, path, wildcard);
				return;
			}

			subwildcards = wildcard.Split(';');
			foreach (string subwildcard in subwildcards)
			{
				CheckFileCount(name, path, subwildcard);
			}
		}
		
		/// <summary>
		/// Only "true", in any case and with surrounding spaces, gives true. "1", "yes" and null
		/// all give false.
		/// </summary>
		private bool StringToBool(string value)
		{
			if (value == null)
				return false;

			else if (value.Trim().ToLower() == "true")
				return true;

			else
				return false;
		}

		/// <summary>
		/// Returns -1 for null or for text Convert.ToInt32 cannot parse. "2" gives 2 and "abc"
		/// gives -1, so callers treat -1 as "not set".
		/// </summary>
		private int StringToInt(string value)
		{
			if (value == null)
				return -1;

			try { return Convert.ToInt32(value); }
			catch { }
			return -1;
		}
	}
}
