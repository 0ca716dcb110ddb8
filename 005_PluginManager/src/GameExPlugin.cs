/*
 * Plain type declarations: a two-value plugin kind, constant plugin metadata and a holder for one
 * version string.
 */
using System;

namespace PluginManager
{

    public enum Plugin_Type
    {
        Emulator,
        Stand_Alone
    }

    public struct PluginInfo
    {
        /// <summary>
        /// Only PluginType and PluginVersion carry values; these four text constants are null.
        /// </summary>
        public const string Name = null;
        public const string Version = null;
        public const string Author = null;
        public const string Description = null;
        public const Plugin_Type PluginType = Plugin_Type.Emulator;
        public const string PluginVersion = "1.30";
    }

    public struct GameExInfo
    {
        public string GameExVersion;

    }

}
