using System.Reflection;

namespace AdvancedConfigEditor
{
    public static class Global
    {
        /// <summary>
        /// The program's version, from the assembly (set in the project file).
        /// </summary>
        public static readonly string Version = Assembly.GetExecutingAssembly().GetName().Version.ToString();
    }
}
