/*
 * Starts the Windows Forms editor: sets the shared Folders and Files paths from the startup
 * folder, takes an optional ini path from the command line, then runs the main form.
 */
using Settings;
using System;
using System.IO;
using System.Windows.Forms;

namespace AdvancedConfigEditor
{
    static class Program
    {
        /// <summary>
        /// Point d'entrée principal de l'application.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            // Both settings must come before any form is created.
            Application.SetCompatibleTextRenderingDefault(false);

            Folders.App = Application.StartupPath;
            Folders.AdvConfigs = Path.Combine(Folders.App, @"CONFIG\EMULATORS");
            Files.Log = Path.Combine(Folders.App, "AdvancedConfigEditor.log");

            if (args.Length > 0)
            {
                // Only the first argument is read. Without one, Files.Ini keeps its prior value.
                Files.Ini = args[0];
            }

            // All paths are set before frmMain is built, so the form can use them.
            Application.Run(new frmMain());
        }
    }

}
