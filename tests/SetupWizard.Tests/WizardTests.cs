/*
 * Drives the setup wizard window from end to end. Each test opens it on some starting ini text,
 * moves between pages with its buttons or by picking a mode and page, and sets controls found by
 * name. It then checks what the pages show and what is stored. The window is kept in the one field
 * so the xUnit Dispose call closes any window a test left open, even after a failed assertion.
 * Some tests stage files beside the app, such as a browser script, a compiled editor or a MAME
 * folder, and poll for their effects.
 */
using System;
using System.CodeDom.Compiler;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.CSharp;
using SetupWizard;
using Xunit;
using static Wizard;

/// <summary>
/// The wizard window as Main opens it, on the shipped definition.
/// </summary>
public class WizardTests : IDisposable
{
    /// <summary>
    /// The window under test; each test assigns it, and whichever window was assigned last is the
    /// one Dispose closes.
    /// </summary>
    frmMain form;

    public void Dispose()
    {
        // Finish already disposes the window, so the IsDisposed check skips a window that is
        // already closed.
        if (form != null && !form.IsDisposed)
            form.Dispose();
    }

    [Fact]
    public void Start_NextBackAndQuestionJump_FinishSaves()
    {
        // Empty ini text, and the wizard opens on its first page, Welcome.
        form = Start("");
        Assert.Equal("Welcome", Find<Label>("SectionName").Text);
        // A click on a link hands its URL to the desktop's URL handler; the wizard stays up.
        string opened = Path.Combine(App, "opened.url");
        File.Delete(opened);
        // The script writes its first argument into opened.url, and BROWSER points at it, so a URL
        // handler that honours BROWSER leaves the launched URL in that file.
        File.WriteAllText(opened + ".sh", "echo \"$1\" > '" + opened + "'\n");
        Environment.SetEnvironmentVariable("BROWSER", "sh " + opened + ".sh");
        // OnClick is protected on Control, so reflection raises the label's click as a user would,
        // without showing the window.
        typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Find<Label>("Download page"), new object[] { EventArgs.Empty });
        // The handler runs in another process, so this polls up to 100 times at 100 ms, about ten
        // seconds.
        for (int i = 0; i < 100 && !File.Exists(opened); i++)
            System.Threading.Thread.Sleep(100);
        // The trailing newline comes from echo.
        Assert.Equal("http://" + Host + "/\n", File.ReadAllText(opened));
        Press(form, "butNext");
        Assert.Equal("General", Page(form));
        Find<TextBox>("Title").Text = "My Front End";
        Press(form, "butNext");
        Assert.Equal("Set up emulators?", Page(form));
        // No leads straight to Verify Setup. Going back and choosing Yes leads to Emulator Setup,
        // so this answer decides the next page.
        Find<RadioButton>("No").Checked = true;
        Press(form, "butNext");
        Assert.Equal("Verify Setup", Page(form));
        Press(form, "butBack");
        Find<RadioButton>("Yes").Checked = true;
        Press(form, "butNext");
        Assert.Equal("Emulator Setup", Page(form));
        Find<TextBox>("Name").Text = "Test Emu";
        // Finish saves and closes the window; the emulator name lands in section Emulator_1 under
        // StartPageName.
        Press(form, "butFinish");
        Assert.True(form.IsDisposed);
        Assert.Equal("My Front End", Read("General", "Title"));
        Assert.Equal("Test Emu", Read("Emulator_1", "StartPageName"));
    }

    [Fact]
    public void SettingTypes_ShowStoredValues_SaveChanges_DefaultsResetThePage()
    {
        form = Start("[General]\nTitle=Old\nResolution=2\nShowVideos=False\nVideoQuality=1\nAttractVideosPath=/old\nTransparency=100\n");
        Press(form, "butNext");
        Assert.Equal("Old", Find<TextBox>("Title").Text);
        // Resolution is stored as an index: 2 shows as 1024x768, and the reset value 800x600 is
        // later read back as 1.
        Assert.Equal("1024x768", Find<ComboBox>("Resolution").Text);
        Assert.True(Find<RadioButton>("No").Checked);
        Find<RadioButton>("Yes").Checked = true;
        // A stored VideoQuality of 1 shows as High.
        Assert.Equal("High", Find<ComboBox>("Video Quality").Text);
        // Answer replies Yes to the confirmation and returns its text. Defaults resets only this
        // page, since the stored path and transparency still show on later pages.
        Assert.StartsWith("Set Defaults?", Answer(DialogResult.Yes, () => Press(form, "butDefaults")));
        Assert.Equal("Front End", Find<TextBox>("Title").Text);
        Assert.Equal("800x600", Find<ComboBox>("Resolution").Text);
        Press(form, "butBack");
        GoTo(form, "Advanced", "Paths");
        Assert.Equal("/old", Find<TextBox>("Attract Videos").Text);
        Find<TextBox>("Attract Videos").Text = "/new";
        Press(form, "butNext");
        Assert.Equal("100", Find<ComboBox>("Transparency").Text);
        Find<ComboBox>("Transparency").SelectedItem = "200";
        Press(form, "butNext");
        // Title and Resolution read back the reset values, while the path and transparency read
        // back the edits made on later pages.
        Assert.Equal(new[] { "Front End", "1", "True", "2", "/new", "200" },
            new[] { "Title", "Resolution", "ShowVideos", "VideoQuality", "AttractVideosPath", "Transparency" }.Select(k => Read("General", k)));
    }

    [Fact]
    public void EmuConfig_ListsAdvancedConfigs_EditorStartsOnChosenFile_ListRebuilt()
    {
        form = Start("");
        Directory.CreateDirectory(Settings.Folders.AdvancedEmulatorConfig);
        // One MAME.ini gives the list a blank entry plus MAME, the file name without .ini.
        File.WriteAllText(Path.Combine(Settings.Folders.AdvancedEmulatorConfig, "MAME.ini"), "");
        // The editor stand-in notes its argument and saves a new config beside it.
        string source = "class P { static void Main(string[] a) { System.IO.File.WriteAllText(a[0] + \".arg\", a[0]);" +
            " System.IO.File.WriteAllText(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(a[0]), \"New.ini\"), \"\"); } }";
        // The editor is compiled to the path the button launches, so a real process records the
        // argument it was given.
        CompilerResults built = new CSharpCodeProvider().CompileAssemblyFromSource(
            new CompilerParameters { OutputAssembly = Settings.Files.AdvancedConfigEditorExe, GenerateExecutable = true }, source);
        Assert.False(built.Errors.HasErrors);
        GoTo(form, "Basic", "Emulator Setup");
        ComboBox configs = Find<ComboBox>("Advanced Config");
        Assert.Equal(new[] { "", "MAME" }, configs.Items.Cast<string>());
        configs.SelectedItem = "MAME";
        Find<Button>("Advanced Config").PerformClick();
        // The editor runs in its own process; DoEvents lets the form handle what its exit
        // triggers, and the loop waits up to about ten seconds for a third item.
        for (int i = 0; i < 100 && configs.Items.Count < 3; i++)
        {
            Application.DoEvents();
            System.Threading.Thread.Sleep(100);
        }
        Assert.Equal(new[] { "", "MAME", "New" }, configs.Items.Cast<string>());
        // After the rebuild the earlier choice is still selected.
        Assert.Equal("MAME", configs.Text);
        string chosen = Path.Combine(Settings.Folders.AdvancedEmulatorConfig, "MAME.ini");
        // The editor received the full path of the chosen file.
        Assert.Equal(chosen, File.ReadAllText(chosen + ".arg"));
    }

    [Fact]
    public void VerifySetup_ListsMissingPaths_PrintOpensPrintDialog()
    {
        // The music path holds two folders split by ';'. App exists and /missing/music does not,
        // so only the second is reported.
        form = Start("[General]\nAttractVideosPath=/missing/videos\n[Music]\nPath=" + App + ";/missing/music\n");
        GoTo(form, "Basic", "Set up emulators?");
        Find<RadioButton>("No").Checked = true;
        Press(form, "butNext");
        Find<Button>("butVerify").PerformClick();
        // The report is the only RichTextBox on the main panel.
        string log = Global.MainPanel.Controls.OfType<RichTextBox>().Single().Text;
        Assert.Contains("Attract Videos: \"/missing/videos\" does not exist.", log);
        Assert.Contains("Music Paths: \"/missing/music\" does not exist.", log);
        Assert.DoesNotContain("\"" + App + "\"", log);
        // Cancel dismisses the print dialog, so nothing is printed.
        Assert.Equal("Print", Answer(DialogResult.Cancel, () => Find<Button>("butPrint").PerformClick()));
    }

    [Fact]
    public void CustomVisitsTickedPages_SearchJumpsToTheFoundPage_KaraokeAndThankYouShow()
    {
        form = Start("[Karaoke]\nEnabled=True\nPath=/missing/karaoke\n");
        // In Custom mode only ticked pages are visited, so Next goes from the page list straight
        // to Karaoke Check.
        GoTo(form, "Custom", "Custom");
        CheckedListBox pages = Global.MainPanel.Controls.OfType<CheckedListBox>().Single();
        pages.SetItemChecked(pages.Items.IndexOf("Karaoke Check"), true);
        Press(form, "butNext");
        Assert.Equal("Karaoke Check", Page(form));
        // Karaoke is enabled with a path that does not exist, so the check page names that path.
        Assert.Contains("the path \"/missing/karaoke\" does not exist", Find<Label>("Karaoke Check").Text);
        Press(form, "butNext");
        Assert.Equal("Verify Setup", Page(form));
        Press(form, "butNext");
        Assert.StartsWith("Thank you.", Find<Label>("Thanks").Text);
        // Closed here so the next Start gets a fresh window; the field then holds that one for
        // Dispose.
        form.Dispose();

        form = Start("");
        GoTo(form, "Search", "Search");
        // Upper-case text still finds the setting, and each result reads as page name, colon,
        // setting name.
        Find<TextBox>("SearchText").Text = "TRANSPARENCY";
        Find<Button>("SearchButton").PerformClick();
        ListBox results = Global.MainPanel.Controls.OfType<ListBox>().Single();
        Assert.Equal(new[] { "Display: Transparency" }, results.Items.Cast<string>());
        results.SelectedIndex = 0;
        // Next with a result selected jumps to the page holding that setting.
        Press(form, "butNext");
        Assert.Equal("Display", Page(form));
    }

    [Fact]
    public void HelpIcon_ShowsDescription_RegisteredOnlySettingShowsLock()
    {
        form = Start("");
        GoTo(form, "Basic", "Emulator Setup");
        object page = form.SectionArray.Current;
        // Reads XmlSection's private image fields so the test compares the very image objects the
        // page set beside each setting.
        Func<string, object> image = f => typeof(XmlSection).GetField(f, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(page);
        // Advanced Config gets the lock image, and System, which has a description, gets the help
        // image.
        Assert.Same(image("lockImage"), Find<PictureBox>("Advanced Config").Image);
        Assert.Same(image("helpImage"), Find<PictureBox>("System").Image);
        Assert.Equal("Help Text|System emulated.", Answer(DialogResult.OK, () => Handler(form, "Help_Click", Find<PictureBox>("System"))));
        // A word as long as the line, or one longer, is broken there.
        Assert.Equal("abcde" + Environment.NewLine, WordWrap.Wrap("abcde", 5));
        Assert.Equal("abcde" + Environment.NewLine + "f", WordWrap.Wrap("abcdef", 5));
        // A line break with no space before it leaves the text after it to be wrapped.
        Assert.Equal("ab\r\ncdef" + Environment.NewLine + "gh", WordWrap.Wrap("ab\r\ncdefgh", 5));
    }
    [Fact]
    public void MameFolder_FillsNewestMameExeAndOnlyExistingSubFolders()
    {
        form = Start("");
        // Clearing the folder first stops files from an earlier run from changing which exe is
        // newest.
        string mame = Path.Combine(App, "mame");
        if (Directory.Exists(mame))
            Directory.Delete(mame, true);
        Directory.CreateDirectory(Path.Combine(mame, "roms"));
        File.WriteAllText(Path.Combine(mame, "mamepp.exe"), "");
        File.WriteAllText(Path.Combine(mame, "mame64.exe"), "");
        // mamepp.exe is dated a day back, so mame64.exe is the newest and is the one filled in.
        File.SetLastWriteTime(Path.Combine(mame, "mamepp.exe"), DateTime.Now.AddDays(-1));
        GoTo(form, "Advanced", "MAME");
        Find<TextBox>("MAME Path").Text = mame;
        Assert.Equal("mame64.exe", Find<TextBox>("MAME EXE").Text);
        Assert.Equal(Path.Combine(mame, "roms"), Find<TextBox>("ROM Path").Text);
        // No snap folder exists, so Snap Path stays empty, while roms fills ROM Path.
        Assert.Equal("", Find<TextBox>("Snap Path").Text);
    }

    [Fact]
    public void Definition_MissingFieldsRead_ModeStartsAtItsDefault_UnknownJumpFollowsTheMode()
    {
        string file = Path.Combine(App, "definition.xml");
        // The Default 'advanced' and the section Mode 'ADVANCED' differ in case from the enum
        // names, and both still match.
        File.WriteAllText(file, "<SetupWizard><Section Name='One' Mode='All'><Setting Name='M' Type='WizardMode' Default='advanced'><Option Name='Basic'/></Setting></Section>" +
            "<Section Name='Two' Mode='Basic'/><Section Name='Three' Mode='ADVANCED'><Setting Name='T' IniSection='S'/></Section></SetupWizard>");
        XmlSectionArray wizard = new XmlSectionArray(file);
        // The wizard's mode starts at the mode setting's default.
        Assert.Equal(WizardModes.Advanced, wizard.WizardMode);
        XmlSetting setting = wizard.SectionArray[2].SettingArray[0];
        // Missing Type and Description read as empty strings, and missing Default and IniName read
        // as null.
        Assert.Equal(new[] { "", "", null, null }, new[] { setting.Type, setting.Description, setting.Default, setting.IniName });
        // An option without IniName gets an empty one.
        Assert.Equal("", wizard.SectionArray[0].SettingArray[0].OptionArray[0].IniName);
        wizard.Current = wizard.SectionArray[0];
        wizard.SectionJump = "Nowhere";
        // An unknown jump target falls back to the mode. From One, section Two is Basic-only, so
        // Advanced mode goes on to Three.
        Assert.Equal("Three", wizard.GetNextSection().Name);
    }
}
