/*
 * Runs the window that lists plugin DLLs from the PLUGINS folder beside the executable, lets the
 * user tick the ones that are enabled, and saves those ticks to an INI file. Loading scans the
 * folder twice: first for .NET assemblies that expose a type with a fixed name, read through
 * late-bound reflection, then through the NativePlugin wrapper. Each accepted file appends one
 * list row and one PluginArray entry, so row i and entry i describe the same file. ReadConfig
 * ticks rows from the INI, Configure acts on the selected entry by its kind, and Dispose writes
 * the rows back.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using IO = System.IO;

namespace PluginManager
{
    public partial class frmMain : Form
    {
        #region Constants

        /// <summary>
        /// ReadConfig and ClearConfig scan sections Plugin_1 through Plugin_20; WriteConfig numbers
        /// its sections by row and has no such cap.
        /// </summary>
        const int MAX_PLUGINS = 20;

        #endregion

        #region Class Level Declarations

        /// <summary>
        /// Each column's width as a fraction of the list's width, stored on load and applied on
        /// every resize.
        /// </summary>
        private float[] fColumnRatio = new float[4];
        /// <summary>
        /// Parallel to lvwPlugins.Items, so index i here must match row i there. The element type
        /// is the nested Plugin class below.
        /// </summary>
        List<Plugin> PluginArray = new List<Plugin>();

        /// <summary>
        /// Records how a file was read, so Configure reopens it the same way: Managed through
        /// reflection, Native through NativePlugin.
        /// </summary>
        enum PluginType { Managed, Native }

        /// <summary>
        /// Within this form it hides PluginManager.Plugin. CompareTo orders entries by file name
        /// with string.CompareTo, which is culture-sensitive and throws if this entry's FileName is
        /// null.
        /// </summary>
        private class Plugin : IComparable<Plugin>
        {
            public string FileName;
            public PluginType Type;

            public Plugin(string filename, PluginType type)
            {
                this.FileName = filename;
                this.Type = type;
            }

            public int CompareTo(Plugin other)
            {
                return this.FileName.CompareTo(other.FileName);
            }
        }

        #endregion

        #region Constructor

        public frmMain()
        {
            // Visual styles must be turned on before any control is created, which is why this
            // call comes before InitializeComponent.
            Application.EnableVisualStyles();
            InitializeComponent();
        }

        #endregion

        #region Destructor

        /// <summary>
        /// Saving happens here so that the ticks are written however the form goes away.
        /// WriteConfig runs before base.Dispose because base.Dispose disposes the child controls,
        /// lvwPlugins among them, and WriteConfig reads that list's rows.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
                WriteConfig();
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Reflection Code

        /// <summary>
        /// Late-bound property setter: the named property on obj's runtime type is set to oValue.
        /// </summary>
        private void SetProperty(object obj, string sProperty, object oValue)
        {
            object[] oParam = { oValue };
            obj.GetType().InvokeMember(
                                sProperty, BindingFlags.SetProperty, null, obj, oParam);
        }

        /// <summary>
        /// With GetProperty, the values in the argument array are passed as index arguments, so
        /// this overload reads a property that takes one index.
        /// </summary>
        private object GetProperty(object obj, string sProperty, object oValue)
        {
            object[] oParam = { oValue };
            return obj.GetType().InvokeMember(
                                    sProperty, BindingFlags.GetProperty, null, obj, oParam);
        }

        /// <summary>
        /// Same as the overload above, but for a property that takes two index arguments.
        /// </summary>
        private object GetProperty(
                                object obj, string sProperty, Object oValue1, Object oValue2)
        {
            object[] oParam = { oValue1, oValue2 };
            return obj.GetType().InvokeMember(
                                    sProperty, BindingFlags.GetProperty, null, obj, oParam);
        }

        /// <summary>
        /// A null argument array reads a plain property that takes no index; GetManagedPlugins uses
        /// this form for each metadata string.
        /// </summary>
        private object GetProperty(object obj, string sProperty)
        {
            return obj.GetType().InvokeMember(
                                    sProperty, BindingFlags.GetProperty, null, obj, null);
        }

        /// <summary>
        /// Passing null for oParam calls a method with no arguments.
        /// </summary>
        private object InvokeMethod(object obj, string sMethod, object[] oParam)
        {
            return obj.GetType().InvokeMember(
                                    sMethod, BindingFlags.InvokeMethod, null, obj, oParam);

        }

        /// <summary>
        /// Always builds a one-element array, so a null oValue here becomes a single null argument,
        /// not zero arguments as in the overload above.
        /// </summary>
        private object InvokeMethod(object obj, string sMethod, object oValue)
        {
            object[] oParam = { oValue };
            return obj.GetType().InvokeMember(
                                    sMethod, BindingFlags.InvokeMethod, null, obj, oParam);

        }

        #endregion

        #region Main Entry Point

        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread for COM-based features
        /// such as dialogs and the clipboard.
        /// </summary>
        [STAThread]
        private static void Main()
        {
            Application.Run(new frmMain());
        }

        #endregion

        #region GetManagedFiles

        /// <summary>
        /// Returns the full paths of matching files in the top folder only, in sorted order. Any
        /// failure, such as a missing folder, is swallowed and gives an empty array. Both scans
        /// call this with the same arguments, so they visit files in the same order.
        /// </summary>
        public static string[] GetFiles(string folder, string wildcard)
        {
            List<string> files = new List<string>();
            try
            {
                IO.DirectoryInfo di = new IO.DirectoryInfo(folder);
                IO.FileSystemInfo[] elements = di.GetFiles(wildcard);
                foreach (IO.FileSystemInfo element in elements)
                {
                    files.Add(element.FullName);
                }
            }
            catch { }
            files.Sort();
            return files.ToArray();
        }

        #endregion

        #region ReadConfig

        private void ReadConfig()
        {
            IniFile iniFile = new IniFile(Settings.Files.Ini);

            for (int i = 0; i < MAX_PLUGINS; i++)
            {
                string name = iniFile.IniReadValue("Plugin_" + (i + 1).ToString(), "Name");
                string enabled = iniFile.IniReadValue("Plugin_" + (i + 1).ToString(), "Enabled");

                for (int ii = 0; ii < PluginArray.Count; ii++)
                {
                    // Matching uses only the file name, not the path, and == compares
                    // case-sensitively. If two rows share a file name, both get ticked.
                    if (name == IO.Path.GetFileName(PluginArray[ii].FileName))
                    {
                        // Rows start unticked and are only ever ticked here. A section set to
                        // anything but true in any letter case leaves its row as it is.
                        if (enabled.ToLower() == "true")
                        {
                            // Indexes the list by the PluginArray position, which relies on rows
                            // and entries being appended together.
                            lvwPlugins.Items[ii].Checked = true;
                        }
                    }
                }
            }
        }

        #endregion

        #region ClearConfig

        /// <summary>
        /// WriteConfig calls this first, so every section in the 1 to 20 range gets null for both
        /// keys before the current rows are written.
        /// </summary>
        private void ClearConfig()
        {
            IniFile iniFile = new IniFile(Settings.Files.Ini);
            for (int i = 0; i < MAX_PLUGINS; i++)
            {
                iniFile.IniWriteValue("Plugin_" + (i + 1).ToString(), "Enabled", null);
                iniFile.IniWriteValue("Plugin_" + (i + 1).ToString(), "Name", null);
            }
        }

        #endregion

        #region WriteConfig

        /// <summary>
        /// Section numbers come from row positions, not from the earlier file. For example, if the
        /// third row is ticked, Plugin_3 gets Enabled=True and Name set to that row's file name
        /// without its folder.
        /// </summary>
        private void WriteConfig()
        {
            ClearConfig();

            IniFile iniFile = new IniFile(Settings.Files.Ini);

            for (int i = 0; i < lvwPlugins.Items.Count; i++)
            {
                if (lvwPlugins.Items[i].Checked)
                {
                    iniFile.IniWriteValue("Plugin_" + (i + 1).ToString(), "Enabled", "True");
                }
                else
                {
                    iniFile.IniWriteValue("Plugin_" + (i + 1).ToString(), "Enabled", "False");
                }
                iniFile.IniWriteValue("Plugin_" + (i + 1).ToString(), "Name", IO.Path.GetFileName(PluginArray[i].FileName));
            }
        }

        #endregion

        #region Form Events

        private void frmMain_Load(object sender, EventArgs e)
        {
            // Shows and paints the empty form first, so the window appears before the folder scan,
            // which may be slow.
            this.Show();
            this.Refresh();

            lvwPlugins.Show();
            lvwPlugins.Refresh();


            // These paths must be set before the scans and ReadConfig below, because all of them
            // read Settings.
            Settings.Folders.App = Application.StartupPath;
            Settings.Folders.Config = IO.Path.Combine(Settings.Folders.App, "CONFIG");
            Settings.Folders.Plugins = IO.Path.Combine(Settings.Folders.App, "PLUGINS");


            Settings.Files.Ini = IO.Path.Combine(Settings.Folders.Config, "GameEx.ini");

            // Store the column width to form width ratio.Because we use hardcoded sizes for columns, 
            // we change the column width only when the form is resized.
            fColumnRatio[0] = (float)lvwPlugins.Columns[0].Width / (float)lvwPlugins.Width;
            fColumnRatio[1] = (float)lvwPlugins.Columns[1].Width / (float)lvwPlugins.Width;
            fColumnRatio[2] = (float)lvwPlugins.Columns[2].Width / (float)lvwPlugins.Width;
            fColumnRatio[3] = (float)lvwPlugins.Columns[3].Width / (float)lvwPlugins.Width;

            // Set new event handler...
            this.Resize += new System.EventHandler(this.frmMain_Resize);

            // Managed rows come first, then native rows. Both passes append to the list and to
            // PluginArray in the same order, and ReadConfig must run last because it ticks rows by
            // index.
            PluginArray.Clear();
            GetManagedPlugins();
            GetNativePlugins();

            ReadConfig();
        }

        #endregion

        #region GetManagedPlugins

        /// <summary>
        /// A DLL that is not a .NET assembly makes LoadFrom throw, and the per-file catch skips it,
        /// so this pass only adds managed plugins. Rows are collected and then added to the list in
        /// one call.
        /// </summary>
        private void GetManagedPlugins()
        {
            // Get a list of Assemblies from the plugin folder...
            string[] files = GetFiles(Settings.Folders.Plugins, "*.dll");
            List<ListViewItem> itemArray = new List<ListViewItem>();

            for (int i = 0; i < files.Length; i++)
            {
                try
                {
                    Assembly assembly = Assembly.LoadFrom(files[i]);

                    Type type = assembly.GetType("GameEx.Plugin");

                    if (type != null)
                    {
                        // Requires a public parameterless constructor; if there is none, the throw
                        // is caught and the file is skipped.
                        object instance = Activator.CreateInstance(type);

                        itemArray.Add(new ListViewItem(
                                            new string[] {
                                                    GetProperty(instance,"Name").ToString(),
                                                    GetProperty(instance,"Version").ToString(),
                                                    GetProperty(instance,"Author").ToString(),
                                                    GetProperty(instance,"Description").ToString()},
                                                    -1)
                                     );
                        // The entry is added only once its row is made, so a plugin whose
                        // properties throw leaves neither and the indexes stay aligned.
                        PluginArray.Add(new Plugin(files[i], PluginType.Managed));
                    }
                }
                catch (Exception) { }
            }

            this.lvwPlugins.Items.AddRange(itemArray.ToArray());

        }

        #endregion

        #region GetNativePlugins

        /// <summary>
        /// Rescans the same folder and offers every DLL to NativePlugin. A file gets a row only
        /// when IsGameExPlugin is true, and the using block disposes the wrapper once its strings
        /// have been read, even if reading throws.
        /// </summary>
        private void GetNativePlugins()
        {
            string[] files = GetFiles(Settings.Folders.Plugins, "*.dll");
            List<ListViewItem> itemArray = new List<ListViewItem>();

            for (int i = 0; i < files.Length; i++)
            {
                try
                {
                    using (NativePlugin NP = new NativePlugin(files[i]))
                    {
                        if (NP.IsGameExPlugin)
                        {
                            itemArray.Add(new ListViewItem(
                                                new string[] {
                                                NP.Name,
                                                NP.Version,
                                                NP.Author,
                                                NP.Description },
                                                -1));
                            PluginArray.Add(new Plugin(files[i], PluginType.Native));
                        }
                    }
                }
                catch (Exception) { }
            }

            this.lvwPlugins.Items.AddRange(itemArray.ToArray());
        }

        #endregion

        #region Form Events

        /// <summary>
        /// The Exit button stays 8 pixels from the right edge: with the 544-pixel panel and a
        /// 96-pixel button, 544 - 96 - 8 = 440, the button's position in the designer.
        /// </summary>
        private void frmMain_Resize(object sender, EventArgs e)
        {
            // ...and use it.
            btnExit.Left = pnlControls.Width - btnExit.Width - 8;
            // For example, a 134-pixel column in a 544-pixel list gives a ratio of about 0.246,
            // and a list widened to 800 gives (int)(800 * 0.246) = 197, since the cast cuts off
            // the fraction.
            lvwPlugins.Columns[0].Width = (int)(lvwPlugins.Width * fColumnRatio[0]);
            lvwPlugins.Columns[1].Width = (int)(lvwPlugins.Width * fColumnRatio[1]);
            lvwPlugins.Columns[2].Width = (int)(lvwPlugins.Width * fColumnRatio[2]);
            lvwPlugins.Columns[3].Width = (int)(lvwPlugins.Width * fColumnRatio[3]);
        }

        #endregion

        #region Buttons

        private void btnConfigure_Click(object sender, EventArgs e)
        {
            // Nothing is selected, so there is no row index to map into PluginArray.
            if (lvwPlugins.SelectedItems.Count == 0)
            {
                return;
            }
            try
            {
                // MultiSelect is off, so the first selected item is the only one, and its index
                // picks the matching entry.
                Plugin plugin = PluginArray[lvwPlugins.SelectedItems[0].Index];

                switch (plugin.Type)
                {
                    case PluginType.Managed:
                        // Calling LoadFrom again on the same path gives back the assembly already
                        // loaded during the scan. A new instance is created, so the one used to
                        // read the metadata is not reused.
                        Assembly assembly = Assembly.LoadFrom(plugin.FileName);
                        // If the file no longer exposes the type, type is null and CreateInstance
                        // throws; the catch below reports it.
                        Type type = assembly.GetType("GameEx.Plugin");
                        object instance = Activator.CreateInstance(type);
                        // A null literal binds to the object[] overload, so Configure is called
                        // with no arguments.
                        InvokeMethod(instance, "Configure", null);
                        break;
                    case PluginType.Native:
                        using (NativePlugin NP = new NativePlugin(plugin.FileName))
                        {
                            NP.Configure();
                        }
                        break;
                }
            }
            catch (Exception ex)
            {
                // A plugin that fails to load or to configure is reported, with its own error.
                MessageBox.Show(this, (ex.InnerException ?? ex).Message, "Configure", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void btnExit_Click(object sender, EventArgs e)
        {
            // Nothing is saved here; the ticks are written by Dispose through WriteConfig.
            Application.Exit();
        }

        #endregion
    }
}
