namespace SetupWizard
{
    /// <summary>
    /// The [Emulator_N] key the emulator slots are sorted by.
    /// </summary>
    public enum EmuSortType { Name, System, Category, Emulator }
}
