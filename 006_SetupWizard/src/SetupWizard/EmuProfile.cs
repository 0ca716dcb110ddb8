namespace SetupWizard
{
    /// <summary>
    /// An emulator profile: the file "&lt;EmulatorConfig&gt;\&lt;Name&gt;.ini", whose first section
    /// holds the [Emulator_N] keys and, for a downloadable emulator, its DownloadURL.
    /// </summary>
    public class EmuProfile
    {
        public string Name { get; set; }
        public string System { get; set; }
        public string Category { get; set; }
        public string Emulator { get; set; }
        public string Version { get; set; }
        public string Rating { get; set; }
        public string RequiredFiles { get; set; }
        public string Website { get; set; }
        public string Info { get; set; }
        public string Url { get; set; }
    }
}
