/*
 * Drives the plugin manager form in the test's application folder. Each test starts with empty
 * PLUGINS and CONFIG folders and copies in the sample plugins it needs. The samples are built once
 * into samples/: managed plugins compiled from source with CodeDom, a native one built with gcc
 * from data/NativePlugin.c, and a junk file. The tests open the form, then read its private list
 * view and call its private handlers through reflection. They check which plugins are listed,
 * ticks read from and saved to GameEx.ini, and Configure reaching only the selected plugin.
 */
using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.CSharp;
using PluginManager;
using Xunit;

/// <summary>
/// The plugin manager's jobs through frmMain, in the application folder it takes from
/// Application.StartupPath (the test's bin/): PLUGINS/ holds sample plugins, CONFIG/GameEx.ini the ticks.
/// </summary>
public class PluginManagerTests : IDisposable
{
    static readonly string App = Application.StartupPath;
    static readonly string Plugins = Path.Combine(App, "PLUGINS");
    static readonly string Ini = Path.Combine(App, "CONFIG", "GameEx.ini");
    static readonly string Samples = Path.Combine(App, "samples");
    frmMain form;

    public PluginManagerTests()
    {
        // Wiping both folders for every test keeps plugins and ticks from an earlier test out of
        // the next one.
        foreach (string folder in new[] { Plugins, Path.Combine(App, "CONFIG") })
        {
            if (Directory.Exists(folder))
                Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
        }
        // The samples folder is kept across tests and runs; the samples are rebuilt only when the
        // folder is absent.
        if (!Directory.Exists(Samples))
            BuildSamples();
    }

    public void Dispose()
    {
        if (form != null && !form.IsDisposed)
            form.Dispose();
    }

    /// <summary>Three managed plugins (the second's Description throws), one native, one neither.</summary>
    static void BuildSamples()
    {
        Directory.CreateDirectory(Samples);
        Managed("A_Good", "return \"Good A\";");
        Managed("B_Bad", "throw new System.InvalidOperationException();");
        Managed("C_Good", "return \"Good C\";");
        Run("gcc", "-shared -fPIC -o " + Path.Combine(Samples, "D_Native.dll") + " " + Path.Combine(App, "data", "NativePlugin.c"));
        File.WriteAllText(Path.Combine(Samples, "E_Junk.dll"), "not a library");
    }

    static void Managed(string name, string descriptionGetter)
    {
        // Each sample is a GameEx.Plugin with the four listed properties. Its Configure writes
        // "<dll path>.configured" beside the loaded assembly, which the configure test looks for.
        string source = "namespace GameEx { public class Plugin {" +
            " public string Name { get { return \"" + name + "\"; } }" +
            " public string Version { get { return \"1.0\"; } }" +
            " public string Author { get { return \"Tests\"; } }" +
            " public string Description { get { " + descriptionGetter + " } }" +
            " public void Configure() { System.IO.File.WriteAllText(GetType().Assembly.Location + \".configured\", \"\"); } } }";
        CompilerParameters options = new CompilerParameters { OutputAssembly = Path.Combine(Samples, name + ".dll") };
        CompilerResults results = new CSharpCodeProvider().CompileAssemblyFromSource(options, source);
        // A compile error fails setup here rather than surfacing later as a missing plugin.
        Assert.False(results.Errors.HasErrors);
    }

    static void Run(string file, string args)
    {
        using (Process p = Process.Start(new ProcessStartInfo(file, args) { UseShellExecute = false }))
        {
            p.WaitForExit();
            // A nonzero exit from gcc fails setup, so D_Native.dll is known to exist afterwards.
            Assert.Equal(0, p.ExitCode);
        }
    }

    static void Install(params string[] names)
    {
        foreach (string name in names)
            File.Copy(Path.Combine(Samples, name), Path.Combine(Plugins, name));
    }

    ListView Load()
    {
        form = new frmMain();
        form.Show();
        // The tests read the list right after Show, so they expect it to be filled by then;
        // lvwPlugins is a private field reached by reflection.
        return (ListView)typeof(frmMain).GetField("lvwPlugins", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
    }

    void Invoke(string handler)
    {
        // Handlers are called as the form would call them, with the form as sender and empty event
        // args.
        typeof(frmMain).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { form, EventArgs.Empty });
    }

    static string Row(ListViewItem item)
    {
        // Joins the four columns as Name|Version|Author|Description.
        return String.Join("|", new[] { item.SubItems[0].Text, item.SubItems[1].Text, item.SubItems[2].Text, item.SubItems[3].Text });
    }

    [Fact]
    public void EmptyPluginsFolderOpensWithAnEmptyList()
    {
        Assert.Empty(Load().Items);
    }

    [Fact]
    public void ListsManagedAndNativePluginsAndSkipsTheRest()
    {
        Install("A_Good.dll", "B_Bad.dll", "C_Good.dll", "D_Native.dll", "E_Junk.dll");
        ListView list = Load();
        // Trace: of five files, B_Bad throws from Description, and E_Junk is neither a managed nor
        // a native library. That leaves A_Good, C_Good and the native sample, in that order.
        Assert.Equal(3, list.Items.Count);
        Assert.Equal("A_Good|1.0|Tests|Good A", Row(list.Items[0]));
        Assert.Equal("C_Good|1.0|Tests|Good C", Row(list.Items[1]));
        Assert.Equal("Native Sample|2.0|Tests|A native plugin", Row(list.Items[2]));
    }

    [Fact]
    public void StoredTicksShowAndClosingSavesEveryRow()
    {
        Install("A_Good.dll", "B_Bad.dll", "C_Good.dll", "D_Native.dll");
        IniFile ini = new IniFile(Ini);
        // C_Good and D_Native are stored as ticked, D_Native with lowercase "true", while A_Good
        // has no section. So the rows load as false, true, true.
        ini.IniWriteValue("Plugin_1", "Name", "C_Good.dll");
        ini.IniWriteValue("Plugin_1", "Enabled", "True");
        ini.IniWriteValue("Plugin_2", "Name", "D_Native.dll");
        ini.IniWriteValue("Plugin_2", "Enabled", "true");
        ListView list = Load();
        Assert.Equal(new[] { false, true, true }, new[] { list.Items[0].Checked, list.Items[1].Checked, list.Items[2].Checked });

        list.Items[0].Checked = true;
        list.Items[1].Checked = false;
        // Closing rewrites one numbered section per row in list order: A_Good True, C_Good False,
        // D_Native True, and nothing past Plugin_3.
        form.Close();
        Assert.Equal("A_Good.dll True", ini.IniReadValue("Plugin_1", "Name") + " " + ini.IniReadValue("Plugin_1", "Enabled"));
        Assert.Equal("C_Good.dll False", ini.IniReadValue("Plugin_2", "Name") + " " + ini.IniReadValue("Plugin_2", "Enabled"));
        Assert.Equal("D_Native.dll True", ini.IniReadValue("Plugin_3", "Name") + " " + ini.IniReadValue("Plugin_3", "Enabled"));
        Assert.Equal("", ini.IniReadValue("Plugin_4", "Name"));
    }

    [Fact]
    public void ConfigureCallsTheSelectedRowsPluginOnly()
    {
        Install("A_Good.dll", "B_Bad.dll", "C_Good.dll", "D_Native.dll");
        ListView list = Load();
        // The native sample's marker files are expected in the current directory, so it is set to
        // PLUGINS.
        Environment.CurrentDirectory = Plugins;

        Invoke("btnConfigure_Click");
        // With no row selected, Configure reaches no plugin.
        Assert.Empty(Directory.GetFiles(Plugins, "*configured"));

        list.Items[1].Selected = true;
        Invoke("btnConfigure_Click");
        Assert.Equal(new[] { "C_Good.dll.configured" }, Array.ConvertAll(Directory.GetFiles(Plugins, "*configured"), Path.GetFileName));

        list.Items[1].Selected = false;
        list.Items[2].Selected = true;
        Invoke("btnConfigure_Click");
        Assert.True(File.Exists(Path.Combine(Plugins, "native.configured")));

        // The favourites event tells the native plugin whether the game was added or removed.
        Type native = typeof(frmMain).Assembly.GetType("PluginManager.NativePlugin");
        // NativePlugin is built from the dll path and disposed after the Add event is raised with
        // an empty Game_Info.
        using (IDisposable plugin = (IDisposable)Activator.CreateInstance(native, Path.Combine(Plugins, "D_Native.dll")))
            native.GetMethod("Event_Favourites").Invoke(plugin, new object[] { (int)Plugin.Favourites_Type.Add, new Plugin.Game_Info() });
        Assert.True(File.Exists(Path.Combine(Plugins, "added.favourite")));
    }
}
