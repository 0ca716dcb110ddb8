/*
 * Drives the wizard's Keyboard, Joystick and DVD pages. TestDevices attaches game controllers and
 * sets their state, and is reset before and after each test so attached devices do not leak
 * between tests. Capture dialogs are handled by OnDialog, a timer that acts on the dialog while
 * its modal loop runs. Values are checked on screen, then, after Next, in the custom-input INI or
 * GameEx.ini.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.DirectX.DirectInput;
using SetupWizard;
using Xunit;
using static Wizard;

/// <summary>
/// The shipped Keyboard, Joystick and DVD pages: key and joystick capture into the
/// custom-input INI, the controller and decoder lists into GameEx.ini.
/// </summary>
public class InputTests : IDisposable
{
    frmMain form;

    public InputTests()
    {
        TestDevices.Reset();
    }

    public void Dispose()
    {
        if (form != null && !form.IsDisposed)
            form.Dispose();
        TestDevices.Reset();
        // The decoder list is shared state, so the decoders added by one test are cleared here.
        DvdCore.DvdEngine.Decoders.Clear();
    }

    static string Input(string section, string key)
    {
        return new IniFile(Settings.Files.CustomInputIni).ReadValue(section, key);
    }

    /// <summary>Runs the action; once its modal dialog of type T is open, act is done on it.</summary>
    internal static void OnDialog<T>(Action<T> act, Action action) where T : Form
    {
        // The timer keeps ticking inside the dialog's modal loop. It stops before act, so act runs
        // once even if the dialog stays open.
        Timer timer = new Timer { Interval = 100 };
        timer.Tick += (s, e) =>
        {
            T dialog = Application.OpenForms.OfType<T>().FirstOrDefault();
            if (dialog != null)
            {
                timer.Stop();
                act(dialog);
            }
        };
        timer.Start();
        // If the action opens a modal dialog, this call returns only after that dialog closes.
        action();
        timer.Dispose();
    }

    static void PressKey(frmGetKey dialog, Keys key)
    {
        // ProcessCmdKey is called directly with an empty Message and the key, standing in for a
        // real key press.
        typeof(frmGetKey).GetMethod("ProcessCmdKey", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(dialog, new object[] { new Message(), key });
    }

    [Fact]
    public void DIKey_ShowsStoredCodeByName_CaptureStoresScanCode()
    {
        form = Start("");
        GoTo(form, "Advanced", "Keyboard");
        // The stored default is shown by its key name.
        Assert.Equal("Up", Find<TextBox>("Up").Text);
        OnDialog<frmGetKey>(d => PressKey(d, Keys.Down), () => Find<Button>("Up").PerformClick());
        Assert.Equal("Down", Find<TextBox>("Up").Text);
        Press(form, "butNext");
        // After Next, the captured Down key is saved as 208.
        Assert.Equal("208", Input("Keyboard", "Up"));
    }

    [Fact]
    public void VKKey_ShowsStoredCodeByName_CaptureStoresKeyCode_CancelKeepsIt()
    {
        form = Start("");
        GoTo(form, "Advanced", "Keyboard");
        Assert.Equal("Escape", Find<TextBox>("Exit").Text);
        OnDialog<frmGetKey>(d => PressKey(d, Keys.F1), () => Find<Button>("Exit").PerformClick());
        Assert.Equal("F1", Find<TextBox>("Exit").Text);
        // The dialog's only button is pressed without a key, so Select keeps Enter.
        OnDialog<frmGetKey>(d => d.Controls.OfType<Button>().Single().PerformClick(), () => Find<Button>("Select").PerformClick());
        Assert.Equal("Enter", Find<TextBox>("Select").Text);
        Press(form, "butNext");
        // F1, captured on Exit, is saved as 112, and Select keeps its stored 28.
        Assert.Equal("112", Input("Keyboard", "Exit"));
        Assert.Equal("28", Input("Keyboard", "Select"));
    }

    [Fact]
    public void JoyButton_ShowsButton_CapturesFromController_NoneAttachedKeepsValue()
    {
        form = Start("");
        GoTo(form, "Advanced", "Joystick");
        Assert.Equal("Button 1", Find<TextBox>("Back Button").Text);
        string said = null;
        // With no controller attached, the dialog reports it in its label, and closing it leaves
        // the text box unchanged.
        OnDialog<frmGetJoyButton>(d => { said = d.Controls.OfType<Label>().Single().Text; d.Controls.OfType<Button>().Single().PerformClick(); },
            () => Find<Button>("Back Button").PerformClick());
        Assert.Equal("No Controller Found", said);
        Assert.Equal("Button 1", Find<TextBox>("Back Button").Text);

        Guid pad = TestDevices.AttachGameControl("Test Pad");
        TestDevices.SetPointOfView(pad, 9000);
        // No dialog helper is used here: with the POV already set, the capture finishes without an
        // answer. POV 9000 shows as "POV Right" and is saved as 301.
        Find<Button>("Select Button").PerformClick();
        Assert.Equal("POV Right", Find<TextBox>("Select Button").Text);
        Press(form, "butNext");
        Assert.Equal("301", Input("Joystick", "Select"));
        Assert.Equal("1", Input("Joystick", "Back"));
    }

    [Fact]
    public void JoyButtonDialog_ReportsButtonsAndAxesByNumber()
    {
        Guid pad = TestDevices.AttachGameControl("Test Pad");
        // Each tuple holds x, y, the pressed button (-1 for none), the expected JoyValue and the
        // expected JoyName.
        foreach (var c in new[] { Tuple.Create(32767, 32767, 5, 5, "Button 5"), Tuple.Create(0, 32767, -1, 200, "Left"),
            Tuple.Create(65535, 32767, -1, 201, "Right"), Tuple.Create(32767, 0, -1, 202, "Up"), Tuple.Create(32767, 65535, -1, 203, "Down") })
        {
            TestDevices.SetJoystick(pad, c.Item1, c.Item2, c.Item3 < 0 ? new int[0] : new[] { c.Item3 });
            using (frmGetJoyButton dialog = new frmGetJoyButton("Fire"))
            {
                dialog.ShowDialog();
                Assert.Equal(c.Item4, dialog.JoyValue);
                Assert.Equal(c.Item5, dialog.JoyName);
            }
        }

        // The controller is unplugged while the dialog waits: one error box, not one per poll.
        using (frmGetJoyButton dialog = new frmGetJoyButton("Fire"))
        {
            // The pad is detached after the dialog is built but before it is shown.
            TestDevices.Reset();
            int boxes = 0, ticks = 0;
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // Any modal form other than the dialog is counted as an error box and closed with
                // OK.
                Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal && f != dialog);
                if (box != null)
                {
                    boxes++;
                    box.DialogResult = DialogResult.OK;
                }
                // After ten ticks, about a second, the dialog is closed so the count can be
                // checked.
                if (++ticks == 10)
                    dialog.Close();
            };
            timer.Start();
            dialog.ShowDialog();
            timer.Dispose();
            Assert.Equal(1, boxes);
        }
    }

    [Fact]
    public void JoyAndDvdCodecLists_OfferDevicesAndDecoders_SaveTheChoice()
    {
        TestDevices.AttachGameControl("Test Pad");
        DvdCore.DvdEngine.Decoders.AddRange(new[] { "Decoder A", "Decoder B" });
        form = Start("");
        GoTo(form, "Advanced", "Joystick");
        ComboBox joy = Find<ComboBox>("Controller");
        // The first entry stands for all attached devices, followed by each attached pad by name.
        Assert.Equal(new[] { "-all attached devices-", "Test Pad" }, joy.Items.Cast<string>());
        joy.SelectedItem = "Test Pad";
        Press(form, "butNext");
        ComboBox codec = Find<ComboBox>("DVD Decoder");
        Assert.Equal(new[] { "Decoder A", "Decoder B" }, codec.Items.Cast<string>());
        codec.SelectedItem = "Decoder B";
        Press(form, "butNext");
        Assert.Equal("Test Pad", new IniFile(Ini).ReadValue("General", "JoyDevice"));
        // The controller is saved by name, the decoder by its list index (Decoder B is 1).
        Assert.Equal("1", new IniFile(Ini).ReadValue("DVD", "Codec"));
    }
}
