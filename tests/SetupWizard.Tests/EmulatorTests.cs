/*
 * Runs the setup wizard through its slot, emulator list, emulator download and theme pages using
 * the Wizard helpers. The emulator list test points Settings.Files.DataMdb at a DB folder, and
 * Dispose puts the saved value back. Downloads come from an HttpListener on a background thread,
 * serving one zip built for the test. RunUntil pumps window messages and answers modal dialogs
 * until a condition holds. Results are read back from GameEx.ini, from the unpacked files and from
 * a tab-separated text file beside the database path.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using SetupWizard;
using Xunit;
using static Wizard;

/// <summary>
/// The shipped slot, emulator and theme pages; downloads come from a local HTTP
/// server on 127.0.0.1 (the definition's theme URL, pointed at a free port), with or without Content-Length.
/// </summary>
public class EmulatorTests : IDisposable
{
    frmMain form;
    HttpListener server;
    /// <summary>
    /// Captured at construction, so the DataMdb change made by the emulator list test does not
    /// carry into other tests.
    /// </summary>
    string dataMdb = Settings.Files.DataMdb;

    public void Dispose()
    {
        if (form != null && !form.IsDisposed)
            form.Dispose();
        if (server != null)
        {
            server.Stop(); // Mono's Close alone leaves IsListening true, and the serving loop would spin on
            server.Close();
        }
        Settings.Files.DataMdb = dataMdb;
    }

    static T Field<T>(object owner, string name)
    {
        // Reads a private instance field by name; if the name is wrong, GetField returns null and
        // the GetValue call throws NullReferenceException.
        return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
    }

    static void Profile(string name, string keys)
    {
        Directory.CreateDirectory(Settings.Folders.EmulatorConfig);
        // Each profile is written as <name>.ini with an [Emulator] section, in the folder the
        // profile list reads.
        File.WriteAllText(Path.Combine(Settings.Folders.EmulatorConfig, name + ".ini"), "[Emulator]\n" + keys);
    }

    /// <summary>
    /// Zips what fill puts in a folder and serves it at /name; any other file is not found. With hold, the
    /// download (the request after the size request) comes without a length and ends hold ms after its last byte.
    /// </summary>
    void Serve(string name, string subFolder, Action<string> fill, bool sendLength = true, int hold = 0)
    {
        // The staging folder is rebuilt so only this fill's files are zipped, with subFolder as
        // the archive's top-level folder.
        string folder = Path.Combine(App, "zip");
        if (Directory.Exists(folder))
            Directory.Delete(folder, true);
        Directory.CreateDirectory(Path.Combine(folder, subFolder));
        fill(Path.Combine(folder, subFolder));
        string zip = Path.Combine(App, name);
        // ZipFile.CreateFromDirectory throws if the zip already exists, so any zip left from an
        // earlier run is deleted first.
        File.Delete(zip);
        ZipFile.CreateFromDirectory(folder, zip);
        byte[] data = File.ReadAllBytes(zip);
        server = new HttpListener();
        server.Prefixes.Add("http://" + Host + "/");
        server.Start();
        // Counts requests for the file, so the first one (the size request) can be answered
        // normally when hold is set.
        int served = 0;
        new Thread(() =>
        {
            // Stop makes GetContext throw; the catch swallows it and the loop then sees
            // IsListening false and ends.
            while (server.IsListening)
            {
                try
                {
                    HttpListenerContext c = server.GetContext();
                    if (c.Request.Url.AbsolutePath != "/" + name)
                        c.Response.StatusCode = 404;
                    else
                    {
                        // Trace with hold=1000: the first request sees served 0, so it is not held
                        // and gets a length; every later request is held.
                        bool held = hold > 0 && served++ > 0;
                        if (sendLength && !held)
                            c.Response.ContentLength64 = data.Length;
                        c.Response.OutputStream.Write(data, 0, data.Length);
                        c.Response.OutputStream.Flush();
                        // The held response has all its bytes flushed, then waits hold ms before
                        // Close ends it.
                        Thread.Sleep(held ? hold : 0);
                    }
                    c.Response.Close();
                }
                catch { }
            }
        }) { IsBackground = true }.Start();
    }

    /// <summary>Keeps the window running until done, answering every dialog but the progress form.</summary>
    static void RunUntil(Func<bool> done, DialogResult answer)
    {
        RunUntil(done, f => answer);
    }

    static void RunUntil(Func<bool> done, Func<Form, DialogResult> answer)
    {
        // A WinForms timer ticks on the UI thread only while messages are pumped, which the
        // DoEvents loop below does.
        System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 100 };
        timer.Tick += (s, e) =>
        {
            // ToList takes a copy because setting DialogResult closes the form and changes
            // OpenForms. frmProcessing is left alone so the progress form can finish and close
            // itself.
            foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal && !(f is frmProcessing)).ToList())
                f.DialogResult = answer(f);
        };
        timer.Start();
        // Waits at most 300 rounds of 50 ms, roughly 15 seconds plus the time spent handling
        // events.
        for (int i = 0; i < 300 && !done(); i++)
        {
            Application.DoEvents();
            Thread.Sleep(50);
        }
        timer.Dispose();
        Assert.True(done());
    }

    [Fact]
    public void SlotPages_ChoosingASlotShowsItsValues_LeavingItSavesThem()
    {
        // Columns: page name, slot combo, value text box, INI section, key. Slot index 1 maps to
        // the _2 suffix.
        string[][] pages =
        {
            new[] { "Emulator Setup", "Emulator", "Name", "Emulator_2", "StartPageName" },
            new[] { "Daphne", "Daphne Game", "Game Name", "Daphne", "GameName_2" },
            new[] { "HTML Applications", "HTML Application", "Application Name", "HTMLApplications", "Name_2" },
            new[] { "External Applications", "External Application", "Application Name", "ExternalApplications", "Name_2" },
            new[] { "Radio Stations", "Radio Station", "Station Name", "Radio", "Name_2" },
            new[] { "News Feeds", "News Feed", "Feed URL", "NewsFeeds", "Feed_2" },
        };
        // For example, the first entry adds "[Emulator_2]" with "StartPageName=Old Emulator
        // Setup".
        form = Start(string.Concat(pages.Select(p => "[" + p[3] + "]\n" + p[4] + "=Old " + p[0] + "\n")));
        GoTo(form, "Advanced", "Emulator Setup");
        foreach (string[] p in pages)
        {
            // Presses Next up to ten times to reach each page in the listed order.
            for (int i = 0; i < 10 && Page(form) != p[0]; i++)
                Press(form, "butNext");
            ComboBox slots = Find<ComboBox>(p[1]);
            slots.SelectedIndex = 1;
            Assert.Equal("Old " + p[0], Find<TextBox>(p[2]).Text);
            Find<TextBox>(p[2]).Text = "New " + p[0];
            // Leaving slot 1 saves its edited text, and slot 0 shows its own empty value.
            slots.SelectedIndex = 0;
            Assert.Equal("", Find<TextBox>(p[2]).Text);
            Assert.Equal("New " + p[0], Read(p[3], p[4]));
        }
    }

    [Fact]
    public void EmulatorSelection_AddMoveTickClearSort_MovesReachTheDatabase()
    {
        // Slots 1 and 2 hold Bravo and Charlie, and slot 3 is empty for the Alpha import.
        form = Start("[Emulator_1]\nStartPageName=Bravo\nSystem=Amiga\n[Emulator_2]\nStartPageName=Charlie\nSystem=C64\n");
        Profile("Alpha", "StartPageName=Alpha\nSystem=Zeta\nRomPath=roms\n");
        // DATA/ and the test's data/ folder are one under MONO_IOMAP: the database goes elsewhere.
        Settings.Files.DataMdb = Path.Combine(Directory.CreateDirectory(Path.Combine(App, "DB")).FullName, "Data.mdb");
        string table = Settings.Files.DataMdb + ".Data.txt";
        File.WriteAllLines(table, new[] { "1\tgame one", "2\tgame two", "3\tgame three" });
        GoTo(form, "Advanced", "Emulators");
        EmulatorSelection page = Field<EmulatorSelection>(form.SectionArray.Current, "EmuSelection");
        ListView slots = Field<ListView>(page, "lvwEmulators");
        Action<int> select = n => { foreach (ListViewItem item in slots.Items) item.Selected = item.Index == n; };
        Action<string> click = b => Field<Button>(page, b).PerformClick();

        // Selects the empty third slot and the Alpha profile. Add then opens a dialog captioned
        // "Alpha Paths", answered OK, and imports Alpha's keys into Emulator_3.
        select(2);
        Field<ListView>(page, "lvwProfileEmulators").Items[0].Selected = true;
        Assert.Equal("Alpha Paths", Answer(DialogResult.OK, () => click("butAdd")));
        Assert.Equal(new[] { "Alpha", "Zeta", "roms" }, new[] { "StartPageName", "System", "RomPath" }.Select(k => Read("Emulator_3", k)));
        // Up moves Alpha from slot 3 to slot 2; Down then swaps slots 1 and 2, giving Alpha,
        // Bravo, Charlie.
        click("butUp");
        Assert.Equal(new[] { "Bravo", "Alpha", "Charlie" }, new[] { 1, 2, 3 }.Select(n => Read("Emulator_" + n, "StartPageName")));
        select(0);
        click("butDown");
        Assert.Equal(new[] { "Alpha", "Bravo", "Charlie" }, new[] { 1, 2, 3 }.Select(n => Read("Emulator_" + n, "StartPageName")));
        Assert.Equal(new[] { "2", "3", "1" }, File.ReadAllLines(table).Select(l => l.Split('\t')[0]));
        slots.Items[2].Checked = true;
        Assert.Equal("True", Read("Emulator_3", "Enabled"));
        select(2);
        // Clear asks first; answering Yes empties slot 3 both in the INI and in the list.
        Answer(DialogResult.Yes, () => click("butClear"));
        Assert.Equal("", Read("Emulator_3", "StartPageName"));
        Assert.Equal("", slots.Items[2].SubItems[1].Text);
        // Slot 1 has no System, so the sort leaves it in place and fills the slots after it.
        new IniFile(Ini).WriteValue("Emulator_1", "System", null);
        // Before sorting: slot 1 Alpha with no System, slot 2 Bravo (Amiga), slot 3 Delta (Acorn).
        // Sorting by System puts Acorn before Amiga, so slots 2 and 3 become Delta and Bravo.
        new IniFile(Ini).WriteValueArrayList("Emulator_3", new List<IniKey> { new IniKey("StartPageName", "Delta"), new IniKey("System", "Acorn") });
        // The sort dialog gets the System option chosen and its accept button clicked.
        InputTests.OnDialog<frmEmuSort>(d => { d.Controls.OfType<RadioButton>().Single(r => r.Text == "System").Checked = true; d.AcceptButton.PerformClick(); },
            () => click("butSort"));
        Assert.Equal(new[] { "Alpha", "Delta", "Bravo" }, new[] { 1, 2, 3 }.Select(n => Read("Emulator_" + n, "StartPageName")));
        Assert.Equal(new[] { "Alpha", "Delta", "Bravo" }, new[] { 0, 1, 2 }.Select(n => slots.Items[n].SubItems[1].Text));
        Assert.Equal(new[] { "3", "2", "1" }, File.ReadAllLines(table).Select(l => l.Split('\t')[0]));
    }

    [Fact]
    public void EmulatorDownload_UnpacksIntoTheChosenFolder_ImportsIntoAnEmptySlot()
    {
        form = Start("[Emulator_1]\nStartPageName=Bravo\n");
        // Only Alpha has a DownloadURL, so the download list is expected to show Alpha alone.
        Profile("Alpha", "StartPageName=Alpha\nSystem=Zeta\nDownloadURL=http://" + Host + "/alpha.zip\n");
        Profile("Bravo", "StartPageName=Bravo\n");
        // Every byte is in a second before the download ends: the file is unpacked only once it is closed.
        Serve("alpha.zip", "Alpha", f => File.WriteAllText(Path.Combine(f, "alpha.exe"), "emulator"), true, 1000);
        string folder = Path.Combine(App, "EMULATORS");
        GoTo(form, "Advanced", "Emulator Download");
        ListView list = Find<ListView>("EmulatorList");
        Assert.Equal(new[] { "Alpha" }, list.Items.Cast<ListViewItem>().Select(i => i.SubItems[1].Text));
        Find<TextBox>("Emulators Path").Text = folder;
        list.Items[0].Checked = true;
        Find<Button>("DownloadButton").PerformClick();
        // Slot 1 is taken by Bravo, so the imported Alpha lands in slot 2; every dialog is
        // answered Yes.
        RunUntil(() => Read("Emulator_2", "StartPageName") == "Alpha", DialogResult.Yes);
        Assert.Equal("emulator", File.ReadAllText(Path.Combine(folder, "Alpha", "alpha.exe")));
        Assert.Equal(Path.Combine(folder, "Alpha"), Read("Emulator_2", "WorkingPath"));
        Assert.Equal("Zeta", Read("Emulator_2", "System"));
        FileIO.ReadSettings();
        // ReadSettings reloads the saved settings, showing the chosen folder was stored as
        // EmuPath1.
        Assert.Equal(folder, Settings.SetupWizard.EmuPath1);
    }

    [Fact]
    public void ThemeDownload_UnpacksIntoThemes_SelectorShowsPreviewAndSavesTheTheme()
    {
        form = Start("[General]\nTheme=Old\n");
        // sendLength false: no response for the theme carries a Content-Length.
        Serve("TestTheme.zip", "TestTheme", f => { using (Bitmap snap = new Bitmap(8, 8)) snap.Save(Path.Combine(f, "snap.png")); }, false);
        GoTo(form, "Advanced", "Theme Download");
        ListView list = Find<ListView>("EmulatorList");
        Assert.Equal(new[] { "TestTheme" }, list.Items.Cast<ListViewItem>().Select(i => i.SubItems[1].Text));
        list.Items[0].Checked = true;
        Find<Button>("DownloadButton").PerformClick();
        RunUntil(() =>  File.Exists(Path.Combine(Settings.Folders.Themes, "TestTheme", "snap.png")), DialogResult.OK);
        Press(form, "butNext");
        Assert.Equal("Theme", Page(form));
        // The theme page is expected to hold exactly one combo box.
        ComboBox themes = Global.MainPanel.Controls.OfType<ComboBox>().Single();
        Assert.Equal(new[] { "TestTheme" }, themes.Items.Cast<string>());
        themes.SelectedItem = "TestTheme";
        Assert.NotNull(Find<PictureBox>("Theme Snap").Image);
        Press(form, "butNext");
        Assert.Equal("TestTheme", Read("General", "Theme"));
    }

    [Fact]
    public void EmulatorDownload_FailedDownloadIsShownAndSkipped_ImportAsksBeforeOverwriting()
    {
        // Slot 1 already holds Alpha, so importing Alpha again raises the Overwrite dialog. It is
        // answered No, which keeps RomPath=mine, while every other dialog gets Yes. Slot 3 has
        // only Enabled=False, and the test waits for Bravo to appear there.
        form = Start("[Emulator_1]\nStartPageName=Alpha\nRomPath=mine\n[Emulator_2]\nStartPageName=Charlie\n[Emulator_3]\nEnabled=False\n");
        Profile("Alpha", "StartPageName=Alpha\nDownloadURL=http://" + Host + "/alpha.zip\n");
        Profile("Bravo", "StartPageName=Bravo\nDownloadURL=http://" + Host + "/missing.zip\n");
        Serve("alpha.zip", "Alpha", f => File.WriteAllText(Path.Combine(f, "alpha.exe"), "emulator"));
        GoTo(form, "Advanced", "Emulator Download");
        Find<TextBox>("Emulators Path").Text = Path.Combine(App, "EMULATORS");
        ListView list = Find<ListView>("EmulatorList");
        list.Items[0].Checked = list.Items[1].Checked = true;
        Find<Button>("DownloadButton").PerformClick();
        RunUntil(() => Read("Emulator_3", "StartPageName") == "Bravo", f => f.Text == "Overwrite" ? DialogResult.No : DialogResult.Yes);
        // Bravo's URL is not served, so the server's 404 is expected in the download label.
        Assert.Contains("404", Find<Label>("DownloadLabel").Text);
        Assert.Equal("mine", Read("Emulator_1", "RomPath"));
        Assert.False(list.Items[0].Checked || list.Items[1].Checked);
    }
}
