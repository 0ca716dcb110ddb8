/*
 * Drives the editor end to end: each test writes an INI file into a fresh folder, starts the
 * program through its entry point with that path, and checks or edits the main window from an idle
 * callback inside the program's own message loop. Private controls and handlers are reached by
 * reflection through Get, Call and Cell. Dialogs the program opens are answered by registering
 * When callbacks before the call that shows them, because a modal dialog runs its own loop and
 * fires Application.Idle from there. A failure inside the program is kept in the static failure
 * field, every form is closed so Main returns, and Run rethrows it. Closing the window writes the
 * file, so several assertions read the INI after Run returns.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AdvancedConfigEditor;
using Xunit;

public class AdvancedConfigEditorTests
{
    /// <summary>
    /// Instance members of either visibility, so private designer fields and event handlers can be
    /// read and invoked.
    /// </summary>
    const BindingFlags Any = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance;
    /// <summary>
    /// First exception thrown inside a callback; Run resets it before each start and rethrows it
    /// once Main has returned.
    /// </summary>
    static Exception failure;

    static string NewFolder(string name)
    {
        // Under the program's startup folder; a folder left from an earlier run is deleted first,
        // so each test starts with only the files it writes.
        string dir = Path.Combine(Application.StartupPath, "ace_" + name);
        if (Directory.Exists(dir))
            Directory.Delete(dir, true);
        Directory.CreateDirectory(dir);
        return dir;
    }

    /// <summary>
    /// Reads a field by name, such as a designer control; a wrong name makes GetField return null
    /// and the call end in a NullReferenceException.
    /// </summary>
    static T Get<T>(object o, string field) { return (T)o.GetType().GetField(field, Any).GetValue(o); }

    static object Call(object o, string method, params object[] args) { return o.GetType().GetMethod(method, Any).Invoke(o, args); }

    /// <summary>
    /// Column 1 is the value column by default; column 0 is the row's first cell, which in the
    /// remap list is the From key.
    /// </summary>
    static string Cell(frmMain f, string list, int row, int col = 1) { return Get<ListView>(f, list).Items[row].SubItems[col].Text; }

    /// <summary>Runs act on the first shown form that matches, from inside whichever message loop is running.</summary>
    static void When(Func<Form, bool> match, Action<Form> act)
    {
        EventHandler idle = null;
        idle = (s, e) =>
        {
            // LastOrDefault takes the most recently opened visible match, so a dialog is found
            // over the window that opened it; until one appears the handler waits for the next
            // idle.
            Form form = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && match(f));
            if (form == null)
                return;
            // Unhooked before act runs, so each When answers one form only, even if act pumps
            // messages or shows another dialog.
            Application.Idle -= idle;
            // On failure the first exception is kept and every open form is closed, newest first,
            // which ends each nested loop and then Main, so Run can report the failure instead of
            // waiting forever.
            try { act(form); }
            catch (Exception ex) { failure = failure ?? ex; foreach (Form f in Application.OpenForms.Cast<Form>().Reverse().ToList()) f.Close(); }
        };
        Application.Idle += idle;
    }

    /// <summary>Starts the program as a user does (Program.Main with the arguments), runs act on its window, then closes it.</summary>
    static void Run(string[] args, Action<frmMain> act)
    {
        failure = null;
        // Registered before Main starts, so it fires on the first idle of the main loop; closing
        // the window afterwards lets Main return.
        When(f => f is frmMain, f => { act((frmMain)f); f.Close(); });
        // Blocks in the program's message loop until the window closes; every When callback runs
        // inside it.
        typeof(frmMain).Assembly.EntryPoint.Invoke(null, new object[] { args });
        // The inner exception keeps the stack trace from inside the program.
        if (failure != null)
            throw new Exception("in the program", failure);
    }

    /// <summary>Answers the next key dialog with a key (ProcessCmdKey, as a key press), or with one of its buttons.</summary>
    static void AnswerKey(Keys key, string button = null)
    {
        // ProcessCmdKey gets the key data as a press would deliver it, with a blank Message, so
        // the dialog also sees modifiers such as Keys.Tab | Keys.Shift.
        When(f => f is frmInput, f =>
        {
            // The button is found by its text; Single throws if the dialog has none or more than
            // one with that text.
            if (button != null)
                f.Controls.OfType<Button>().Single(b => b.Text == button).PerformClick();
            else
                Call(f, "ProcessCmdKey", new Message(), key);
        });
    }

    /// <summary>Answers the next file dialog (Mono's own form) with a path, or cancels it when path is null.</summary>
    static void AnswerFile(string path)
    {
        // Any other visible form with controls is taken as the file dialog, so it must be the only
        // such form open when this fires.
        When(f => !(f is frmMain) && !(f is frmInput) && f.Controls.Count > 0, f =>
        {
            // Controls and their direct children, two levels deep, where the dialog's buttons and
            // file name box are found.
            var all = f.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(c.Controls.Cast<Control>())).ToList();
            if (path == null)
            {
                all.OfType<Button>().Single(b => b.Text == "Cancel").PerformClick();
                return;
            }
            // The editable combo is the file name box and gets the full path; Open or Save then
            // confirms it, whichever the dialog shows.
            all.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
            all.OfType<Button>().Single(b => b.Text == "Open" || b.Text == "Save").PerformClick();
        });
    }

    /// <summary>
    /// Mixes good and bad values: Up=abc is not a number, Button2=0 differs from the True of
    /// Button1, and only some rows of each list are given, while Button16 and Remap_32 reach the
    /// last rows, so the tests can check both what loads and what stays empty.
    /// </summary>
    const string Sample =
        "[General]\nEnabled=False\nMapBack=True\nMapEscape=False\nKeysToSendOnExit=%{F4}\nEmuWaitForKeys=True\nProcess1=notepad\n" +
        "[JoyMapping]\nJoyMappingEnabled=True\nLeft=37\nUp=abc\nButton16=65\n" +
        "[GamePadExit]\nMapGamePadExit=True\nButton1=True\nButton2=0\n" +
        "[MouseMapping]\nMouseMappingEnabled=True\nMouseSpeed=7\n" +
        "[BlockKeys]\nEnabled=True\nBlockKey_1=91\n" +
        "[KeyboardReMap]\nEnabled=True\nRemap_1_From_VK=65\nRemap_1_To_VK=66\nRemap_32_To_VK=112\n";

    [Fact]
    public void StartWithIniShowsItsValuesOnEveryTab()
    {
        string ini = Path.Combine(NewFolder("start"), "Mame.ini");
        File.WriteAllText(ini, Sample);

        Run(new[] { ini }, f =>
        {
            // The title and about text must hold the version with no [VERSION] marker left in
            // either.
            Assert.Contains(Global.Version, f.Text);
            Assert.DoesNotContain("[VERSION]", f.Text + Get<Label>(f, "lblAbout").Text);
            // The status bar shows the file name without folder or .ini extension.
            Assert.Equal("Mame", Get<ToolStripStatusLabel>(f, "toolStripStatusLabel1").Text);
            Assert.False(Get<CheckBox>(f, "chkEnabled").Checked);
            Assert.False(Get<CheckBox>(f, "chkMapEscape").Checked);
            Assert.Equal("%{F4}", Get<TextBox>(f, "txtKeysToSendOnExit").Text);
            Assert.Equal("notepad", Cell(f, "lvwProcessWait", 0));
            Assert.True(Get<CheckBox>(f, "chkJoyMappingEnabled").Checked);
            // A non-number shows as an empty cell and the rows after it still load.
            Assert.Equal(new[] { "Left", "", "A" }, new[] { Cell(f, "lvwJoyMapping", 0), Cell(f, "lvwJoyMapping", 1), Cell(f, "lvwJoyMapping", 19) });
            // GamePadExit cells show the raw text: row 4 holds Button1's True, row 5 keeps
            // Button2's 0 as written, and row 6, with no entry in the file, is empty.
            Assert.Equal(new[] { "True", "0", "" }, new[] { Cell(f, "lvwGamePadExit", 4), Cell(f, "lvwGamePadExit", 5), Cell(f, "lvwGamePadExit", 6) });
            Assert.Equal(7, Get<TrackBar>(f, "trkMouseSpeed").Value);
            Assert.Equal("LWin", Cell(f, "lvwBlockKeys", 0));
            // Keys show by name from their virtual-key codes, 65 as A, 66 as B and 112 as F1;
            // Remap_32 fills the last of the 32 rows.
            Assert.Equal(new[] { "A", "B", "F1" }, new[] { Cell(f, "lvwKeyboardReMap", 0, 0), Cell(f, "lvwKeyboardReMap", 0), Cell(f, "lvwKeyboardReMap", 31) });
        });
    }

    [Fact]
    public void StartWithNewPathShowsDefaultsAndClosingCreatesTheFile()
    {
        // The folder is new, so the file does not exist when the program starts.
        string ini = Path.Combine(NewFolder("new"), "New.ini");

        Run(new[] { ini }, f =>
        {
            Assert.True(Get<CheckBox>(f, "chkEnabled").Checked);
            Assert.False(Get<CheckBox>(f, "chkJoyMappingEnabled").Checked);
            Assert.Equal(20, Get<ListView>(f, "lvwGamePadExit").Items.Count);
            Assert.Equal(32, Get<ListView>(f, "lvwKeyboardReMap").Items.Count);
        });

        // Read after Run returns, because closing the window wrote the defaults to the new file.
        string text = File.ReadAllText(ini);
        Assert.Contains("Enabled=True", text);
        Assert.Contains("Remap_32_To_VK=", text);
        // Counts every key in every section, so the whole default set is checked and not just the
        // few values asserted above.
        Assert.Equal(124, new IniFile(ini).EnumerateSections().Sum(s => new IniFile(ini).EnumerateSectionKeys(s).Length));
    }

    [Fact]
    public void EditsAreWrittenBySaveAndByExit()
    {
        string dir = NewFolder("edit");
        string ini = Path.Combine(dir, "Emu.ini");
        string exe = Path.Combine(dir, "emulator.exe");
        File.WriteAllText(ini, Sample);
        File.WriteAllText(exe, "");

        Run(new[] { ini }, f =>
        {
            Get<CheckBox>(f, "chkEnabled").Checked = true;
            Get<TextBox>(f, "txtKeysToSendOnExit").Text = "{ESC}";

            // The dialog answer is registered first; the ItemChanged call on row 1 then opens the
            // dialog, and the chosen emulator.exe lands in the cell as emulator, without folder or
            // extension.
            AnswerFile(exe);
            Call(f, "lvwProcessWait_ItemChanged", 1, 1, "", "");
            // Cancelling the dialog for row 0 leaves that cell empty, as the assertion below
            // expects, so Process1 is later saved empty.
            AnswerFile(null);
            Call(f, "lvwProcessWait_ItemChanged", 0, 1, "notepad", "notepad");
            Assert.Equal(new[] { "", "emulator" }, new[] { Cell(f, "lvwProcessWait", 0), Cell(f, "lvwProcessWait", 1) });

            // A click on a button cell opens the key dialog through the list's ItemChanged.
            AnswerKey(Keys.F5);
            var joy = Get<ListViewEx>(f, "lvwJoyMapping");
            var cell = joy.Items[2].SubItems[1].Bounds;
            Call(joy, "OnMouseClick", new MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0));
            // Row 2 is the Right entry; F5 is saved below as its virtual-key code 116.
            Assert.Equal("F5", Cell(f, "lvwJoyMapping", 2));

            // The combo cell: a click opens it over the cell, a choice is written into the cell.
            Get<TabControl>(f, "tabControlMain").SelectedTab = Get<TabPage>(f, "tabGamePadExit");
            var games = Get<ListViewEx>(f, "lvwGamePadExit");
            var bounds = games.Items[0].SubItems[1].Bounds;
            Call(games, "OnMouseClick", new MouseEventArgs(MouseButtons.Left, 1, bounds.X + 5, bounds.Y + 5, 0));
            // The list's private combo box, opened over the cell by the click; index 1 is True,
            // and combo_Commit writes that choice back into the cell.
            var combo = Get<ComboBox>(games, "combo");
            combo.SelectedIndex = 1;
            Call(games, "combo_Commit", combo, EventArgs.Empty);
            Assert.Equal("True", Cell(f, "lvwGamePadExit", 0));

            // Save writes the current file without closing the window, including the empty
            // Process1 and emulator in Process2.
            Call(f, "mnuSave_Click", null, EventArgs.Empty);
            var saved = new IniFile(ini);
            Assert.Equal(new[] { "True", "{ESC}", "", "emulator", "116", "True" }, new[] {
                saved.ReadValue("General", "Enabled"), saved.ReadValue("General", "KeysToSendOnExit"), saved.ReadValue("General", "Process1"),
                saved.ReadValue("General", "Process2"), saved.ReadValue("JoyMapping", "Right"), saved.ReadValue("GamePadExit", "Left") });

            // While another program holds the file, Save says so, and Exit asks before dropping the edits.
            using (new FileStream(ini, FileMode.Open, FileAccess.ReadWrite, FileShare.None))
            {
                // The FileShare.None lock makes writing fail; the first modal form found is the
                // message Save then shows, and its title is recorded.
                string said = null;
                When(d => d.Modal, d => { said = d.Text; d.DialogResult = DialogResult.OK; });
                Call(f, "mnuSave_Click", null, EventArgs.Empty);
                Assert.Equal("Save", said);
                // Both answers are registered at once, each matched by title: the Save error is
                // dismissed, then the question titled like the main window is answered No, and the
                // window stays open.
                When(d => d.Modal && d.Text == "Save", d => d.DialogResult = DialogResult.OK);
                When(d => d.Modal && d.Text == f.Text, d => d.DialogResult = DialogResult.No);
                Call(f, "mnuExit_Click", null, EventArgs.Empty);
                Assert.True(f.Visible);
            }

            // With the lock released, Exit writes the file, so the change is on disk before act
            // returns.
            Get<CheckBox>(f, "chkMapBack").Checked = false;
            Call(f, "mnuExit_Click", null, EventArgs.Empty);
            Assert.Equal("False", new IniFile(ini).ReadValue("General", "MapBack"));
        });
    }

    [Fact]
    public void KeyDialogClearEmptiesTheCellAndCancelKeepsIt()
    {
        string ini = Path.Combine(NewFolder("keys"), "Keys.ini");
        File.WriteAllText(ini, Sample);

        Run(new[] { ini }, f =>
        {
            // Navigation keys are captured too, without modifiers.
            AnswerKey(Keys.Tab | Keys.Shift);
            // Row 1's From cell; Shift is dropped from the captured key, and Tab is saved as 9.
            Call(f, "lvwKeyboardReMap_ItemChanged", 1, 0, "", "");
            Assert.Equal("Tab", Cell(f, "lvwKeyboardReMap", 1, 0));

            // Cancel leaves the cell as it was.
            AnswerKey(Keys.None, "Cancel");
            Call(f, "lvwJoyMapping_ItemChanged", 0, 1, "Left", "Left");
            Assert.Equal("Left", Cell(f, "lvwJoyMapping", 0));

            // Clear empties the cell, so the file written at close holds an empty Left value.
            AnswerKey(Keys.None, "Clear");
            Call(f, "lvwJoyMapping_ItemChanged", 0, 1, "Left", "Left");
            Assert.Equal("", Cell(f, "lvwJoyMapping", 0));
        });

        Assert.Equal(new[] { "", "9" }, new[] { new IniFile(ini).ReadValue("JoyMapping", "Left"), new IniFile(ini).ReadValue("KeyboardReMap", "Remap_2_From_VK") });
    }

    [Fact]
    public void OpenLoadsAnotherFileAndSaveAsWritesANewCurrentFile()
    {
        string dir = NewFolder("open");
        string first = Path.Combine(dir, "First.ini");
        string second = Path.Combine(dir, "Second.ini");
        string copy = Path.Combine(dir, "Copy.ini");
        File.WriteAllText(first, "[General]\nMapBack=False\n");
        // Second differs from Sample only in MouseSpeed=30, beyond the bar's end of 20.
        File.WriteAllText(second, Sample.Replace("MouseSpeed=7", "MouseSpeed=30"));

        Run(new[] { first }, f =>
        {
            // First sets only MapBack, and the window shows it as False.
            Assert.False(Get<CheckBox>(f, "chkMapBack").Checked);

            AnswerFile(second);
            Call(f, "mnuOpen_Click", null, EventArgs.Empty);
            Assert.Equal("Second", Get<ToolStripStatusLabel>(f, "toolStripStatusLabel1").Text);
            Assert.True(Get<CheckBox>(f, "chkMapBack").Checked);
            // A mouse speed past the bar's end shows at the end, and the lists after it still load.
            Assert.Equal(20, Get<TrackBar>(f, "trkMouseSpeed").Value);
            Assert.Equal("B", Cell(f, "lvwKeyboardReMap", 0));
            Assert.Equal(20, Get<ListView>(f, "lvwJoyMapping").Items.Count);

            // Save As writes the loaded values to the copy and makes it the current file, as the
            // status bar then shows.
            AnswerFile(copy);
            Call(f, "mnuSaveAs_Click", null, EventArgs.Empty);
            Assert.Equal("Copy", Get<ToolStripStatusLabel>(f, "toolStripStatusLabel1").Text);
            Assert.Equal("66", new IniFile(copy).ReadValue("KeyboardReMap", "Remap_1_To_VK"));

            // Edited after Save As, so the write at close goes to the copy alone.
            Get<TextBox>(f, "txtKeysToSendOnExit").Text = "x";
        });

        // Only the copy gets x; Second and First keep what they held.
        Assert.Equal("x", new IniFile(copy).ReadValue("General", "KeysToSendOnExit"));
        Assert.Equal("%{F4}", new IniFile(second).ReadValue("General", "KeysToSendOnExit"));
        Assert.Equal("False", new IniFile(first).ReadValue("General", "MapBack"));
    }

    [Fact]
    public void SendKeysIconShowsTheHelpText()
    {
        string ini = Path.Combine(NewFolder("help"), "Help.ini");
        string shown = null;

        Run(new[] { ini }, f =>
        {
            // The help window is read and closed from inside the call that shows it; its title and
            // single text box are joined for the assertions after Run.
            When(d => d is frmWebBrowser, d => { shown = d.Text + ":" + d.Controls.OfType<TextBox>().Single().Text; d.Close(); });
            Call(f, "picSendKeys_Click", null, EventArgs.Empty);
        });

        Assert.StartsWith("SendKeys:", shown);
        Assert.Contains("{ENTER}", shown);
    }

    [Fact]
    public void UnregisteredGroupsAreDisabledButTheirValuesAreKept()
    {
        string ini = Path.Combine(NewFolder("reg"), "Reg.ini");
        File.WriteAllText(ini, Sample);

        Run(new[] { ini }, f =>
        {
            // Mouse mapping, key blocking and key remapping are disabled here although the file
            // enables them, while joy mapping stays usable.
            Assert.False(Get<GroupBox>(f, "grpMouseMapping").Enabled);
            Assert.False(Get<GroupBox>(f, "grpBlockKeys").Enabled);
            Assert.False(Get<GroupBox>(f, "grpKeyboardReMap").Enabled);
            Assert.True(Get<GroupBox>(f, "grpJoyMapping").Enabled);
        });

        // Closing wrote the file, and every value of the disabled groups comes back as Sample held
        // it.
        var saved = new IniFile(ini);
        Assert.Equal(new[] { "True", "7", "True", "91", "True", "65", "112" }, new[] {
            saved.ReadValue("MouseMapping", "MouseMappingEnabled"), saved.ReadValue("MouseMapping", "MouseSpeed"),
            saved.ReadValue("BlockKeys", "Enabled"), saved.ReadValue("BlockKeys", "BlockKey_1"),
            saved.ReadValue("KeyboardReMap", "Enabled"), saved.ReadValue("KeyboardReMap", "Remap_1_From_VK"),
            saved.ReadValue("KeyboardReMap", "Remap_32_To_VK") });
    }
}
