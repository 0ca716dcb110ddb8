/*
 * Holds the wizard's paths, all built from the folder the executable started from, plus static
 * state the pages share. Folders and Files are static string fields set when their class is first
 * used, and Files builds on Folders. Global carries the main window and panel that every page
 * draws into, along with several index fields and a text field.
 */
using System.IO;
using System.Windows.Forms;

namespace SetupWizard
{
    public enum WizardModes { Basic, Advanced, Custom, Search }

    /// <summary>
    /// The files and folders of the application folder the wizard runs from.
    /// </summary>
    public class Settings
    {
        public class Folders
        {
            /// <summary>
            /// Static initializers run in textual order, so App has to stay above the fields that
            /// combine it, or they would read null.
            /// </summary>
            public static string App = Application.StartupPath;
            public static string Config = Path.Combine(App, "CONFIG");
            public static string Themes = Path.Combine(App, "THEMES");
            /// <summary>
            /// Sits inside CONFIG, so it must come after Config.
            /// </summary>
            public static string EmulatorConfig = Path.Combine(Config, "PROFILES");
            public static string EmulatorData = Path.Combine(App, "DATA");
            // The advanced emulator configs of the config editor (AdvancedConfigEditor.exe).
            public static string AdvancedEmulatorConfig = Path.Combine(Config, "EMULATORS");
        }

        public class Files
        {
            public static string GameExIni = Path.Combine(Folders.Config, "GameEx.ini");
            public static string CustomInputIni = Path.Combine(Folders.Config, "CustomInput.ini");
            public static string DataMdb = Path.Combine(Folders.EmulatorData, "Data.mdb");
            public static string AdvancedConfigEditorExe = Path.Combine(Folders.App, "AdvancedConfigEditor.exe");
            public static string Definition = Path.Combine(Folders.Config, "SetupWizard.xml");
        }

        public class SetupWizard
        {
            public static string EmuPath1 = "";
        }
    }

    public class Global
    {
        /// <summary>
        /// frmMain's constructor sets this and MainForm before the first page is shown, and every
        /// page adds its controls to this panel.
        /// </summary>
        public static Panel MainPanel;
        public static frmMain MainForm;
        public static int EmulatorIndex;
        public static int DaphneIndex;
        public static int HTMLAppsIndex;
        public static int ExternalAppsIndex;
        public static int RadioStationsIndex;
        public static int NewsFeedsIndex;
        public static string VerifyText = "";
    }
}
