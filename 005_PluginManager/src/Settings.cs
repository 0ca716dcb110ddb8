/*
 * Process-wide path holders kept in static fields of nested classes. They stay null until the main
 * form's load handler assigns them, and nothing in this file computes a value.
 */
namespace PluginManager
{
    class Settings
    {
        public Settings()
        {
        }

        #region Folders

        public class Folders
        {
            public static string App;
            public static string Config;
            public static string Plugins;

            public Folders() { }
        }

        #endregion

        #region Files

        public class Files
        {
            public static string Ini;

            public Files() { }
        }

        #endregion
    }
}
