namespace Settings
{
    /// <summary>
    /// Folders the program works in, set by Main from the program's own folder.
    /// </summary>
    public static class Folders
    {
        public static string App;
        public static string AdvConfigs;
    }

    /// <summary>
    /// The emulator config INI being edited (first argument, or File > Open / Save As) and the log file.
    /// </summary>
    public static class Files
    {
        public static string Ini;
        public static string Log;
    }
}
