/*
 * These tests drive the plugin's Config form through its private fields and handlers, reached by
 * reflection. Each test starts from a rebuilt LEDLCD, CONFIG and PLUGINS tree seeded with
 * Events.ini and mame.xml. It then opens a form with Open, sets controls fetched by Get, and runs
 * click handlers through Call. Results are checked on the device objects under Global, on
 * SoundOutput and on files under Data. Reopen invokes the save handler and then builds a fresh
 * form, so later assertions see what the new form loads rather than the old instance's controls.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GameEx;
using Xunit;

/// <summary>
/// The LED/LCD plugin's jobs through its Config form, opened as the plugin manager opens it. The
/// plugin's folder is the test's bin/ (its data in bin/LEDLCD/), the front end's GameEx.ini is
/// bin/CONFIG/GameEx.ini; each test lays both out fresh.
/// </summary>
public class LEDLCDPluginTests : IDisposable
{
    /// <summary>
    /// Shared by every test; the constructor empties these folders, so files one test writes do not
    /// reach the next.
    /// </summary>
    static readonly string App = Application.StartupPath;
    static readonly string Data = Path.Combine(App, "LEDLCD");
    /// <summary>
    /// The single form the helpers act on. Open replaces it and Dispose closes it. In the first
    /// test it is taken from Application.OpenForms instead.
    /// </summary>
    Config form;

    public LEDLCDPluginTests()
    {
        // A recursive delete and recreate leaves each folder empty, removing saved profiles, INIs
        // and logs. An empty PLUGINS lets the manager list exactly the DLLs the first test copies
        // in.
        foreach (string folder in new[] { Data, Path.Combine(App, "CONFIG"), Path.Combine(App, "PLUGINS") })
        {
            if (Directory.Exists(folder))
                Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
        }
        // Each section is system.type, each key an event and each value "enabled,device,value".
        // The first test reads "Hello, world" back whole, so the value may itself hold commas.
        File.WriteAllText(Path.Combine(Data, "Events.ini"),
            "[GameEx.LCD]\nStartup=True,<All>,Hello, world\n[GameEx.LED]\nStartup=True,LEDWiz,<Random>\n" +
            "[GameEx.Speech]\nStartup=True,<All>,Welcome\n[GameEx.Sample]\nStartup=True,<All>,coin.wav\n" +
            "[Mame.LCD]\nGameStart=False,PJRC,Ready\n[Mame.LED]\nGameStart=True,<All>,P1_START\n");
        // Machines appear in the game list in file order after "Default". pacman uses its
        // description; dkong lacks a year.
        File.WriteAllText(Path.Combine(Data, "mame.xml"),
            "<?xml version=\"1.0\"?>\n<mame build=\"0.1\">\n<machine name=\"pacman\"><description>Pac-Man</description><year>1980</year></machine>\n" +
            "<machine name=\"dkong\"><description>Donkey Kong</description></machine>\n</mame>\n");
        // SoundOutput.Played is static and would otherwise keep plays from earlier tests, breaking
        // the Single() checks.
        SoundOutput.Played.Clear();
    }

    /// <summary>
    /// xUnit calls this after each test. Open also calls it to drop the previous form.
    /// </summary>
    public void Dispose()
    {
        // Skips when no form was opened or the form is already disposed.
        if (form != null && !form.IsDisposed)
        {
            // Close raises the form's closing events before Dispose releases it.
            form.Close();
            form.Dispose();
        }
    }

    Config Open()
    {
        Dispose();
        form = new Config();
        form.Show();
        // Handles messages queued while the form was shown before the test reads its controls.
        Application.DoEvents();
        return form;
    }

    void Reopen()
    {
        // Saves first, because the new form loads only what was written.
        Call("butSave_Click");
        Open();
    }

    T Get<T>(string name)
    {
        // With a misspelled name GetField returns null, so this throws NullReferenceException
        // rather than returning a default.
        return (T)typeof(Config).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
    }

    void Call(string handler, EventArgs args = null)
    {
        // Invoking the handler directly runs it even when its button is disabled or hidden. This
        // differs from PerformClick.
        typeof(Config).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { form, args ?? EventArgs.Empty });
    }

    // Raises a control's own event, so only handlers the form attached run.
    static void Raise(Control c, string method)
    {
        // Setting a TrackBar's Value raises ValueChanged but not Scroll, which WinForms raises
        // only for user moves. Tests call this after setting Value to reach Scroll handlers.
        c.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(c, new object[] { EventArgs.Empty });
    }

    static void Select(ListView list, int index)
    {
        // Clearing first leaves only the given row selected even when the list allows several.
        list.SelectedIndices.Clear();
        list.SelectedIndices.Add(index);
    }

    static string Row(ListViewItem item)
    {
        // The first subitem is the item's own Text. An empty last column leaves a trailing '|', as
        // in "...|12|1|1|1|".
        return String.Join("|", item.SubItems.Cast<ListViewItem.ListViewSubItem>().Select(s => s.Text));
    }

    static string Profile(string system)
    {
        string file = Path.Combine(Data, "Profiles", system + ".ini");
        // Dropping '\r' lets expectations use '\n' whatever line ending was written. A missing
        // file reads as "", meaning nothing saved.
        return File.Exists(file) ? File.ReadAllText(file).Replace("\r", "") : "";
    }

    [Fact]
    public void PluginIsListedAndConfigureOpensConfigWithEveryTabFilled()
    {
        // PLUGINS was emptied, so Single() below fails if the manager lists anything besides this
        // plugin.
        foreach (string dll in new[] { "GameExLEDLCD.dll", "System.Resources.Extensions.dll" })
            File.Copy(Path.Combine(App, dll), Path.Combine(App, "PLUGINS", dll));
        using (PluginManager.frmMain manager = new PluginManager.frmMain())
        {
            manager.Show();
            ListView plugins = (ListView)typeof(PluginManager.frmMain).GetField("lvwPlugins", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(manager);
            Assert.Equal("LED/LCD Plugin", plugins.Items.Cast<ListViewItem>().Single().Text);
        }

        Form shown = null;
        Exception error = null;
        EventHandler idle = null;
        // The checks run from Application.Idle. Asserting shown is non-null after Configure
        // returns only passes if Configure pumped messages while the form was up, as a modal
        // dialog does.
        idle = delegate
        {
            shown = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f is Config);
            if (shown == null)
                return;
            // Application.Idle is static, so the handler unhooks itself before later idle events
            // could rerun the checks.
            Application.Idle -= idle;
            form = (Config)shown;
            // A failed assertion is stored rather than thrown inside the message loop, and
            // Assert.Null(error) reports it after Configure returns.
            try
            {
            Assert.Equal(6, Get<TabControl>("tabPlugin").TabCount);
            // Only the selected TabPage reports Visible, so this checks that the form opens on
            // LCD.
            Assert.Equal(new[] { "LCD" }, Get<TabControl>("tabPlugin").TabPages.Cast<TabPage>().Where(p => p.Visible).Select(p => p.Text));
            Assert.Equal("BetaBrite", Get<ComboBox>("cboLCDDevice").Text);
            Assert.Equal("1", Get<ComboBox>("cboStopBits").Text);
            Assert.Equal(Controls.ControlArray.Length, Get<ListView>("lvwLEDInputMap").Items.Count);
            // Columns are name, device, board id, type, single output, red, green, blue, input
            // codes.
            Assert.Equal("P1_BUTTON1|LEDWiz|1|Single|2|1|1|1|KEYCODE_LCONTROL", Row(Get<ListView>("lvwLEDInputMap").Items[1]));
            // No GameEx.ini exists here, so MAME is the only system.
            Assert.Equal(new[] { "MAME" }, Get<ComboBox>("cboSystem").Items.Cast<string>());
            Assert.Equal(new[] { "Default", "Pac-Man", "Donkey Kong" }, Get<ListBox>("lstGameName").Items.Cast<string>());
            Assert.Equal("Startup|<All>|Hello, world", Row(Get<ListView>("lvwEvents").Items[0]));
            Assert.Equal("Red", Get<ComboBox>("cboColors").Text);
            Assert.Equal("Default", Get<ComboBox>("cboVoice").Text);
            }
            catch (Exception ex) { error = ex; }
            // Closing in both the passing and failing cases lets Configure return.
            shown.Close();
        };
        Application.Idle += idle;
        new Plugin().Configure();
        Assert.NotNull(shown);
        Assert.Null(error);
        Assert.False(File.Exists(Path.Combine(Data, "LEDLCD.log")));
    }

    [Fact]
    public void LcdSettingsAreSavedAndComeBackAndTestSendsTheButtons()
    {
        Open();
        Get<ComboBox>("cboLCDDevice").Text = "PJRC";
        Get<ComboBox>("cboPortNum").Text = "COM3";
        Get<ComboBox>("cboBaudRate").Text = "19200";
        Get<ComboBox>("cboDataBits").Text = "7";
        Get<ComboBox>("cboParity").Text = "E";
        Get<ComboBox>("cboStopBits").Text = "2";
        Get<ComboBox>("cboLCDSize").Text = "40x4";
        Get<ComboBox>("cboLCDFont").Text = "1";
        Get<ComboBox>("cboScrollSpeed").Text = "6";
        // Enabling opens the PJRC port at once; "COM3" gives port number 3.
        Get<CheckBox>("chkLCDEnabled").Checked = true;
        Assert.True(Global.PJRC.Port.IsOpen);
        Assert.Equal(3, Global.PJRC.Port.PortNum);
        // The test layout shows a game-name line, the joystick and all eight button labels.
        Call("butTestLCD_Click");
        string shown = Global.PJRC.Port.LastWrite;
        Assert.Contains("Game Name", shown);
        Assert.Contains("Joy", shown);
        Assert.Contains("Button1", shown);
        Assert.Contains("Button8", shown);
        // BetaBrite values are set before saving to show that both devices' settings survive
        // together.
        Get<ComboBox>("cboLCDDevice").Text = "BetaBrite";
        Get<ComboBox>("cboDisplayMode").Text = "Flash";
        Get<ComboBox>("cboTextColor").Text = "Amber";
        Get<ComboBox>("cboSpecialGraphics").Text = "Snow";

        Reopen();
        // Global.PJRC outlives the form, so its port state carries across Reopen.
        Assert.True(Global.PJRC.Port.IsOpen);
        Get<ComboBox>("cboLCDDevice").Text = "PJRC";
        string[] names = { "cboPortNum", "cboBaudRate", "cboDataBits", "cboParity", "cboStopBits", "cboLCDSize", "cboLCDFont", "cboScrollSpeed" };
        Assert.Equal("COM3 19200 7 E 2 40x4 1 6", String.Join(" ", names.Select(n => Get<ComboBox>(n).Text)));
        Assert.True(Get<CheckBox>("chkLCDEnabled").Checked);
        // Unchecking closes the port immediately, not only on save.
        Get<CheckBox>("chkLCDEnabled").Checked = false;
        Assert.False(Global.PJRC.Port.IsOpen);
        Get<ComboBox>("cboLCDDevice").Text = "BetaBrite";
        Assert.Equal("Flash Amber Snow", Get<ComboBox>("cboDisplayMode").Text + " " + Get<ComboBox>("cboTextColor").Text + " " + Get<ComboBox>("cboSpecialGraphics").Text);
        // BetaBrite keeps its own stop bits; PJRC's "2" does not carry over.
        Assert.Equal("1", Get<ComboBox>("cboStopBits").Text);
        Assert.False(Get<CheckBox>("chkLCDEnabled").Checked);
    }

    [Fact]
    public void InputMapEditsLightTheBoardsAndAreKept()
    {
        Open();
        Get<CheckBox>("chkLEDWizEnable").Checked = true;
        Get<CheckBox>("chkPACDriveEnable").Checked = true;
        Get<TabControl>("tabPlugin").SelectedTab = Get<TabPage>("tabLEDInputMap");
        ListView map = Get<ListView>("lvwLEDInputMap");
        Select(map, 1);
        // With an RGB type, single output 2 stays in its column and red, green and blue name
        // outputs 5, 6 and 7 on board 2.
        Get<NumericUpDown>("nudLEDId").Value = 2;
        Get<ComboBox>("cboLEDType").Text = "RGB";
        Get<NumericUpDown>("nudRed").Value = 5;
        Get<NumericUpDown>("nudGreen").Value = 6;
        Get<NumericUpDown>("nudBlue").Value = 7;
        Get<ListBox>("lstInputCodes").SelectedItem = "JOYCODE_1_BUTTON1";
        Call("butAddInputCode_Click");
        // Lights are addressed by board id and output number.
        Assert.True(Global.LEDWiz.GetLEDState(2, 5) && Global.LEDWiz.GetLEDState(2, 6) && Global.LEDWiz.GetLEDState(2, 7));
        Assert.Equal(49, Global.LEDWiz.GetLEDIntensity(2, 6));
        Select(map, 2);
        Get<ComboBox>("cboInputDevice").Text = "PACDrive";
        Get<NumericUpDown>("nudSingle").Value = 12;
        // Clearing the input codes leaves this row's last column empty, as checked after Reopen.
        Call("butClearInputCodes_Click");
        Assert.True(Global.PACDrive.GetLEDState(1, 12));
        // Moving row 2 to PACDrive turns off LEDWiz board 1 output 3.
        Assert.False(Global.LEDWiz.GetLEDState(1, 3));
        map.Items[3].Checked = false;
        // Unchecking a row turns off its output at once.
        Assert.False(Global.LEDWiz.GetLEDState(1, 4));
        // A click on empty space leaves no row selected: the editors then change no row.
        map.SelectedIndices.Clear();
        // This lands on no row; row 2 still reads 12 after Reopen.
        Get<NumericUpDown>("nudSingle").Value = 3;

        Reopen();
        map = Get<ListView>("lvwLEDInputMap");
        // Several input codes are kept space-separated in one column.
        Assert.Equal("P1_BUTTON1|LEDWiz|2|RGB|2|5|6|7|KEYCODE_LCONTROL JOYCODE_1_BUTTON1", Row(map.Items[1]));
        Assert.Equal("P1_BUTTON2|PACDrive|1|Single|12|1|1|1|", Row(map.Items[2]));
        Assert.False(map.Items[3].Checked);
        Assert.True(map.Items[4].Checked);
    }

    [Fact]
    public void ProfileEditsAreWrittenAtOnceAndShownAgain()
    {
        string roms = Path.Combine(App, "CONFIG", "roms");
        Directory.CreateDirectory(roms);
        // readme.txt is left out by ROMFilter *.nes.
        foreach (string rom in new[] { "Zelda.nes", "Mario.nes", "Metroid (U) [!].nes", "readme.txt" })
            File.WriteAllText(Path.Combine(roms, rom), "");
        // Emulator_2 is disabled and not listed. StartPageName gives the system name "NES", and
        // Favorites.ini adds "Favorites".
        File.WriteAllText(Path.Combine(App, "CONFIG", "GameEx.ini"), "[Emulator_1]\nEnabled=True\nStartPageName=NES\nRomPath=" + roms +
            "\nROMFilter=*.nes\n[Emulator_2]\nEnabled=False\nStartPageName=Off\n");
        File.WriteAllText(Path.Combine(Data, "Favorites.ini"), "[Favorites]\nItem1=MAME,pacman\n");
        Open();
        Get<CheckBox>("chkLEDWizEnable").Checked = true;
        Assert.Equal(new[] { "MAME", "NES", "Favorites" }, Get<ComboBox>("cboSystem").Items.Cast<string>());
        Get<TabControl>("tabPlugin").SelectedTab = Get<TabPage>("tabProfileEditor");
        ListBox games = Get<ListBox>("lstGameName");
        ListView rows = Get<ListView>("lvwProfileEditor");
        // Index 0 is "Default", so 1 is Pac-Man.
        games.SelectedIndex = 1;
        rows.Focus();
        Select(rows, 1);
        rows.Items[1].Checked = true;
        Get<TextBox>("txtControlLabel").Text = "Fire, big";
        Get<TrackBar>("trkSingle").Value = 30;
        Raise(Get<TrackBar>("trkSingle"), "OnScroll");
        Get<CheckBox>("chkLEDState").Checked = true;
        rows.Items[2].Checked = true;
        // Unchecking a row drops its line, so only P1_BUTTON1 remains in the profile.
        rows.Items[2].Checked = false;
        // The section uses the ROM name. The label's comma is written as is, and reading it back
        // as "Fire, big" shows the fields after it are taken from the end.
        Assert.Equal("[pacman]\nP1_BUTTON1=Fire, big,True,30,0,0,0,False\n", Profile("MAME"));
        // Profile edits also drive the board: P1_BUTTON1's output 2 on board 1 takes intensity 30
        // and comes on.
        Assert.Equal(30, Global.LEDWiz.GetLEDIntensity(1, 2));
        Assert.True(Global.LEDWiz.GetLEDState(1, 2));
        rows.SelectedIndices.Clear();
        Get<TextBox>("txtControlLabel").Text = "Lost";
        Raise(Get<TrackBar>("trkSingle"), "OnScroll");
        // With no row selected the label and trackbar edits change nothing on disk.
        Assert.Equal("[pacman]\nP1_BUTTON1=Fire, big,True,30,0,0,0,False\n", Profile("MAME"));

        games.SelectedIndex = 2;
        // Donkey Kong has no section, so its rows load unchecked.
        Assert.False(rows.Items[1].Checked);
        Get<ComboBox>("cboSystem").Text = "Favorites";
        // Favorites lists "MAME,pacman" by ROM name and shows the MAME profile for it.
        Assert.Equal(new[] { "pacman" }, games.Items.Cast<string>());
        Assert.Equal("P1_BUTTON1|Fire, big|True|30|0|0|0|False", Row(rows.Items[1]));
        Assert.True(rows.Items[1].Checked);
        Select(rows, 1);
        Assert.Equal("Fire, big", Get<TextBox>("txtControlLabel").Text);
        Get<ComboBox>("cboSystem").Text = "NES";
        // Names are file names without extension in sorted order, not creation order, after
        // "Default".
        Assert.Equal(new[] { "Default", "Mario", "Metroid (U) [!]", "Zelda" }, games.Items.Cast<string>());

        // A game whose name holds ']' keeps one section, read back on reselecting and reopening.
        games.SelectedIndex = 2;
        Select(rows, 1);
        rows.Items[1].Checked = true;
        Get<TextBox>("txtControlLabel").Text = "Jump";
        games.SelectedIndex = 1;
        // Switching away and back rereads the game's section from the profile file.
        games.SelectedIndex = 2;
        Assert.Equal("P1_BUTTON1|Jump|False|0|0|0|0|False", Row(rows.Items[1]));
        // The section header keeps the inner brackets as "[Metroid (U) [!]]".
        Assert.Equal("[Metroid (U) [!]]\nP1_BUTTON1=Jump,False,0,0,0,0,False\n", Profile("NES"));
        // No save happens before Open; profile edits were already on disk.
        Open();
        Get<ComboBox>("cboSystem").Text = "NES";
        Get<ListBox>("lstGameName").SelectedIndex = 2;
        Assert.Equal("P1_BUTTON1|Jump|False|0|0|0|0|False", Row(Get<ListView>("lvwProfileEditor").Items[1]));
    }

    [Fact]
    public void EventEditsAreSavedAndTestCarriesThemOut()
    {
        Directory.CreateDirectory(Path.Combine(Data, "Samples"));
        File.WriteAllText(Path.Combine(Data, "Samples", "coin.wav"), "RIFF");
        Directory.CreateDirectory(Path.Combine(Data, "LWAX"));
        File.WriteAllText(Path.Combine(Data, "LWAX", "sweep.xml"), "<lwax/>");
        Open();
        Get<CheckBox>("chkLEDWizEnable").Checked = true;
        Get<ComboBox>("cboLCDDevice").Text = "PJRC";
        Get<CheckBox>("chkLCDEnabled").Checked = true;
        ListView events = Get<ListView>("lvwEvents");
        Get<TextBox>("txtEventValue").Text = "Hi there";
        Get<ComboBox>("cboEventDevice").Text = "PJRC";
        // The test fires the list's Startup events of every type. The LED value is <Random>, LWAX
        // holds only sweep.xml, and sweep.xml is what ends up set.
        Call("butLEDEventTest_Click");
        Assert.Contains("Hi there", Global.PJRC.Port.LastWrite);
        Assert.Equal(new[] { "Welcome" }, Global.Speech.Spoken);
        Assert.Equal(Path.Combine(Data, "Samples", "coin.wav"), SoundOutput.Played.Single());
        Assert.Equal(Path.Combine(Data, "LWAX", "sweep.xml"), Global.LEDAttract.LWAXFile);
        Get<ComboBox>("cboEventType").Text = "LED";
        // LED values offer <Random> plus each file in LWAX.
        Assert.Equal(new[] { "<Random>", "sweep.xml" }, Get<ComboBox>("cboEventValue").Items.Cast<string>());
        Get<ComboBox>("cboEventValue").Text = "sweep.xml";
        Get<ComboBox>("cboEventType").Text = "Speech";
        // The type was switched back to Speech, so this unchecks the Speech Startup event, saved
        // as False.
        events.Items[0].Checked = false;

        // The MAME list shows Mame.* events; row 0 is the LCD GameStart event.
        Get<RadioButton>("rdoEventMame").Checked = true;
        Assert.Equal("GameStart|PJRC|Ready", Row(events.Items[0]));
        events.Items[0].Checked = true;
        Get<ComboBox>("cboEventType").Text = "LED";
        Call("butLEDEventTest_Click");
        // LED GameStart fires P1_START, which lights board 1 output 1, and the LCD GameStart event
        // also runs.
        Assert.True(Global.LEDWiz.GetLEDState(1, 1));
        Assert.Contains("Ready", Global.PJRC.Port.LastWrite);

        Reopen();
        string saved = File.ReadAllText(Path.Combine(Data, "Events.ini")).Replace("\r", "");
        Assert.Contains("[GameEx.LCD]\nStartup=True,PJRC,Hi there\n", saved);
        Assert.Contains("[GameEx.LED]\nStartup=True,LEDWiz,sweep.xml\n", saved);
        Assert.Contains("[GameEx.Speech]\nStartup=False,<All>,Welcome\n", saved);
        Assert.Contains("[Mame.LCD]\nGameStart=True,PJRC,Ready\n", saved);
        // A reopened form shows the GameEx list and the LCD type again, with the saved row.
        Assert.Equal("Startup|PJRC|Hi there", Row(Get<ListView>("lvwEvents").Items[0]));
    }

    [Fact]
    public void OptionsAreSavedAndRestored()
    {
        // Six samples are listed; only boom.wav exists under Samples.
        File.WriteAllText(Path.Combine(Data, "LEDLCD.ini"), "[RandomSample]\nItem1=coin.wav\nItem2=a.wav\nItem3=b.wav\nItem4=c.wav\nItem5=d.wav\nItem6=boom.wav\n");
        Directory.CreateDirectory(Path.Combine(Data, "Samples"));
        File.WriteAllText(Path.Combine(Data, "Samples", "boom.wav"), "RIFF");
        Open();
        Get<CheckBox>("chkLEDWizEnable").Checked = true;
        Get<NumericUpDown>("nudPulseSpeed").Value = 5;
        Get<CheckBox>("chkPACDriveEnable").Checked = true;
        Get<CheckBox>("chkLEDsOffGameRun").Checked = true;
        Get<CheckBox>("chkAttractModeEnable").Checked = true;
        Get<NumericUpDown>("nudChangeAttract").Value = 20;
        Get<CheckBox>("chkPlasmaAttract").Checked = true;
        Call("butTestAttract_Click");
        Assert.True(Global.LEDAttract.Running);
        // The test button toggles attract mode: the first press starts it, the second stops it.
        Call("butTestAttract_Click");
        Assert.False(Global.LEDAttract.Running);
        Get<ComboBox>("cboColors").Text = "Green";
        Get<TrackBar>("tbRedColor").Value = 10;
        // Moving a colour trackbar mirrors its value into the matching text box.
        Assert.Equal("10", Get<TextBox>("txtRedColor").Text);
        Get<CheckBox>("chkSpeechEnabled").Checked = true;
        Get<TrackBar>("trkRate").Value = 4;
        Raise(Get<TrackBar>("trkRate"), "OnScroll");
        Get<TrackBar>("trkVolume").Value = 60;
        Raise(Get<TrackBar>("trkVolume"), "OnScroll");
        Get<CheckBox>("chkSamplesEnable").Checked = true;
        // Settings.Mame is set directly, not through the form; txtExe and txtCfg show it after
        // Reopen.
        Settings.Mame.Exe = "/games/mame/mame.exe";
        Settings.Mame.Folders.Cfg = "/games/mame/cfg";
        Get<CheckBox>("chkRandomSpeechEnabled").Checked = true;
        Get<TextBox>("txtRandomSpeechSecs").Text = "45";
        foreach (string text in new[] { "Insert coin", "Game over" })
        {
            Get<TextBox>("txtRandomSpeech").Text = text;
            Call("butRandomSpeechAdd_Click");
        }
        Get<ListBox>("lstRandomSpeech").SelectedIndex = 0;
        // Removing index 0 after adding two entries leaves "Game over".
        Call("butRandomSpeechRemove_Click");
        for (int i = 0; i < 5; i++)
        {
            Get<ListBox>("lstRandomSample").SelectedIndex = 0;
            // Five removals at index 0 leave only the sixth entry, boom.wav.
            Call("butRandomSampleRemove_Click");
        }
        Get<ListBox>("lstRandomSample").SelectedIndex = 0;
        Call("butRandomSampleTest_Click");
        Assert.Equal(Path.Combine(Data, "Samples", "boom.wav"), SoundOutput.Played.Single());

        Reopen();
        Assert.True(Get<CheckBox>("chkLEDWizEnable").Checked && Get<CheckBox>("chkPACDriveEnable").Checked && Get<CheckBox>("chkLEDsOffGameRun").Checked);
        Assert.Equal(5, (int)Get<NumericUpDown>("nudPulseSpeed").Value);
        Assert.True(Get<CheckBox>("chkAttractModeEnable").Checked && Get<CheckBox>("chkPlasmaAttract").Checked && !Get<CheckBox>("chkLWAXAttract").Checked);
        Assert.Equal(20, (int)Get<NumericUpDown>("nudChangeAttract").Value);
        // Green is selected again so its saved values load: red 10 as edited, green 49.
        Get<ComboBox>("cboColors").Text = "Green";
        Assert.Equal(10, Get<TrackBar>("tbRedColor").Value);
        Assert.Equal(49, Get<TrackBar>("tbGreenColor").Value);
        Assert.True(Get<CheckBox>("chkSpeechEnabled").Checked && Get<CheckBox>("chkSamplesEnable").Checked);
        Assert.Equal("4 60", Get<TrackBar>("trkRate").Value + " " + Get<TrackBar>("trkVolume").Value);
        Assert.Equal("/games/mame/mame.exe /games/mame/cfg", Get<TextBox>("txtExe").Text + " " + Get<TextBox>("txtCfg").Text);
        Assert.True(Get<CheckBox>("chkRandomSpeechEnabled").Checked);
        Assert.Equal("45", Get<TextBox>("txtRandomSpeechSecs").Text);
        Assert.Equal(new[] { "Game over" }, Get<ListBox>("lstRandomSpeech").Items.Cast<string>());
        Assert.Equal(new[] { "boom.wav" }, Get<ListBox>("lstRandomSample").Items.Cast<string>());
        // The section is rewritten as a whole, so keys of removed entries do not remain.
        Assert.DoesNotMatch("Item[2-6]=", File.ReadAllText(Path.Combine(Data, "LEDLCD.ini")));
    }

    [Fact]
    public void StoredValuesOutsideTheEditorsRangesAreKeptWithinThem()
    {
        // On load, Device=Other becomes LEDWiz, id 40 becomes 16, Red 99 becomes 32 and Single 0
        // becomes 1.
        File.WriteAllText(Path.Combine(Data, "InputMaps.ini"), "[P1_START]\nEnabled=True\nDevice=Other\nId=40\nType=RGB\nSingle=0\nRed=99\nGreen=1\nBlue=1\nInputCodes=\n");
        // Expected loads: PulseSpeed 9 gives 7, ChangeAttract 0 gives 1, Rate 50 gives 10, Volume
        // -3 gives 0, PortNum 12 gives COM8, StopBits 7 gives "1.5". Colors "60,0,x" gives 49, 0,
        // 0, with the non-number read as 0.
        File.WriteAllText(Path.Combine(Data, "LEDLCD.ini"), "[LEDWiz]\nPulseSpeed=9\n[AttractMode]\nChangeAttract=0\n[Speech]\nRate=50\nVolume=-3\n" +
            "[PJRC]\nPortNum=12\nStopBits=7\n[Colors]\nRed=60,0,x\n");
        Directory.CreateDirectory(Path.Combine(Data, "Profiles"));
        // 80 is held to 49 and -1 raised to 0. A line with only a label gets False and zeros for
        // the rest.
        File.WriteAllText(Path.Combine(Data, "Profiles", "MAME.ini"), "[Default]\nP1_START=Go,True,80,-1,0,0,True\nP1_BUTTON1=Only a label\n");
        Open();
        Get<TabControl>("tabPlugin").SelectedTab = Get<TabPage>("tabLEDInputMap");
        Assert.Equal("P1_START|LEDWiz|16|RGB|1|32|1|1|", Row(Get<ListView>("lvwLEDInputMap").Items[0]));
        Assert.Equal("7 1", Get<NumericUpDown>("nudPulseSpeed").Value + " " + Get<NumericUpDown>("nudChangeAttract").Value);
        Assert.Equal("10 0", Get<TrackBar>("trkRate").Value + " " + Get<TrackBar>("trkVolume").Value);
        Assert.Equal("49 0 0", Get<TrackBar>("tbRedColor").Value + " " + Get<TrackBar>("tbGreenColor").Value + " " + Get<TrackBar>("tbBlueColor").Value);
        Get<ComboBox>("cboLCDDevice").Text = "PJRC";
        Assert.Equal("COM8 1.5", Get<ComboBox>("cboPortNum").Text + " " + Get<ComboBox>("cboStopBits").Text);
        ListView rows = Get<ListView>("lvwProfileEditor");
        Assert.Equal("P1_START|Go|True|49|0|0|0|True", Row(rows.Items[0]));
        Assert.Equal("P1_BUTTON1|Only a label|False|0|0|0|0|False", Row(rows.Items[1]));
        // Values out of range are adjusted without writing to LEDLCD.log.
        Assert.False(File.Exists(Path.Combine(Data, "LEDLCD.log")));
    }

    [Fact]
    public void OlderMameListsWithGameElementsAndADoctypeAreRead()
    {
        // Older lists use <game> rather than <machine> and carry a DOCTYPE with an internal
        // subset.
        File.WriteAllText(Path.Combine(Data, "mame.xml"), "<?xml version=\"1.0\"?>\n<!DOCTYPE mame [\n<!ELEMENT mame (game+)>\n]>\n" +
            "<mame><game name=\"1942\"><description>1942 (Revision B)</description></game><game name=\"nodesc\"/></mame>");
        Open();
        // A game with no description is listed by its name.
        Assert.Equal(new[] { "Default", "1942 (Revision B)", "nodesc" }, Get<ListBox>("lstGameName").Items.Cast<string>());
        Get<ListBox>("lstGameName").SelectedIndex = 1;
        Get<ListView>("lvwProfileEditor").Items[0].Checked = true;
        // The profile section uses the ROM name "1942", not the description.
        Assert.StartsWith("[1942]\nP1_START=", Profile("MAME"));
    }
}
