using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SetupWizard;
using Xunit;

/// <summary>
/// Lays out the test's application folder (its bin/, Application.StartupPath) fresh: CONFIG/ with the
/// shipped definition, the shipped custom-input INI and the given GameEx.ini; then opens the wizard as
/// Main does. Helpers find controls on the page panel, press the form's buttons and answer dialogs.
/// </summary>
public static class Wizard
{
    public static readonly string App = Application.StartupPath;
    public static readonly string Config = Path.Combine(App, "CONFIG");
    public static readonly string Ini = Path.Combine(Config, "GameEx.ini");
    public static readonly string Host = "127.0.0.1:" + FreePort();

    static int FreePort()
    {
        System.Net.Sockets.TcpListener probe = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
        probe.Start();
        int port = ((System.Net.IPEndPoint)probe.LocalEndpoint).Port;
        probe.Stop();
        return port;
    }

    /// <summary>A value of the main INI.</summary>
    public static string Read(string section, string key)
    {
        return new IniFile(Ini).ReadValue(section, key);
    }

    public static frmMain Start(string gameExIni)
    {
        foreach (string folder in new[] { Config, Path.Combine(App, "THEMES"), Path.Combine(App, "DATA") })
        {
            if (Directory.Exists(folder))
                Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
        }
        foreach (string file in new[] { "SetupWizard.xml", "CustomInput.ini" })
            File.Copy(Path.Combine(App, "data", file), Path.Combine(Config, file));
        // The definition's download URLs point at this machine; the tests serve them on a free port.
        string definition = Path.Combine(Config, "SetupWizard.xml");
        File.WriteAllText(definition, File.ReadAllText(definition).Replace("127.0.0.1:8000", Host));
        File.WriteAllText(Ini, gameExIni);
        Global.VerifyText = "";
        Global.EmulatorIndex = Global.DaphneIndex = Global.HTMLAppsIndex = Global.ExternalAppsIndex = Global.RadioStationsIndex = Global.NewsFeedsIndex = 0;
        frmMain form = new frmMain();
        form.Show();
        return form;
    }

    public static string Page(frmMain form)
    {
        return form.SectionArray.Current.Name;
    }

    public static T Find<T>(string name) where T : Control
    {
        return Global.MainPanel.Controls.OfType<T>().First(c => c.Name == name);
    }

    /// <summary>Clicks butDefaults, butBack, butNext or butFinish (only if enabled).</summary>
    public static void Press(frmMain form, string button)
    {
        ((Button)typeof(frmMain).GetField(button, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form)).PerformClick();
    }

    /// <summary>Checks the mode on the first page and presses Next until the page is shown.</summary>
    public static void GoTo(frmMain form, string mode, string page)
    {
        Find<RadioButton>(mode).Checked = true;
        for (int i = 0; i < 40 && Page(form) != page; i++)
            Press(form, "butNext");
        Assert.Equal(page, Page(form));
    }

    /// <summary>Calls a private handler of the page shown (XmlSection) with the control as sender.</summary>
    public static void Handler(frmMain form, string handler, Control sender)
    {
        typeof(XmlSection).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form.SectionArray.Current, new object[] { sender, EventArgs.Empty });
    }

    /// <summary>Runs the action; the modal dialog it opens is answered with the result. Returns the
    /// dialog's caption and, for a message box, its text.</summary>
    public static string Answer(DialogResult result, Action action)
    {
        string seen = null;
        Timer timer = new Timer { Interval = 100 };
        timer.Tick += (s, e) =>
        {
            foreach (Form f in Application.OpenForms)
            {
                if (f.Modal)
                {
                    FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    seen = f.Text + (text == null ? "" : "|" + text.GetValue(f));
                    f.DialogResult = result;
                    timer.Stop();
                    return;
                }
            }
        };
        timer.Start();
        action();
        timer.Dispose();
        return seen;
    }
}
