/*
 * Shared plugin vocabulary, all nested in one class: enums for favourites actions, navigation
 * controls, menu numbers and application commands, and plain structs that describe a game with its
 * Database and Mame_Info details. The class itself has only a public string queue and a
 * constructor that does nothing. Inside frmMain the name Plugin resolves to the form's own nested
 * class, so the form's code never refers to this one.
 */
using System.Collections.Generic;

namespace PluginManager
{
    public class Plugin
    {
        #region Class Level Definitions

        #region Enums

        public enum Favourites_Type
        {
            Add,
            Remove
        }

        public enum GameExControl_Type
        {
            Up,
            Down,
            Left,
            Right,
            Select,
            Back,
            Home,
            PageUp,
            PageDown,
            AlphaPageUp,
            AlphaPageDown,
            VolumeUp,
            VolumeDown
        }

        /// <summary>
        /// Values are set explicitly and have gaps, and the listed order does not follow them
        /// (Jukebox_ViewPlayList is 15 but comes after 17). A member's position therefore says
        /// nothing about its number; cast it to int to get the value.
        /// </summary>
        public enum MenuNumber_Type
        {
            MenuLeft_Item1 = 0,
            MenuLeft_Item2 = 1,
            MenuLeft_Item3 = 3,
            MenuLeft_Item4 = 5,
            SelectedGame = 7,
            Start = 8,
            Jukebox_ByTitle = 10,
            Jukebox_ByArtist = 11,
            Jukebox_ByAlbum = 12,
            Jukebox_ByGenre = 13,
            Jukebox_PlayList = 17,
            Jukebox_ViewPlayList = 15,
            Jukebox_Visualize = 18,
            Videos = 40,
            CPViewer = 50,
            LastMameGame = 60,
            Mame = 81,
            EmulatedGames = 82,
            Media = 83,
            GamesAndApps = 84,
            Karaoke = 110,
            Pictures = 120,
            Radio = 130,
            DVD = 410,
            News = 500,
            ThemePicker = 550,
            MostPlayed = 800
        }

        public enum App_CMD_Type
        {
            Exit,
            ShutdownPC,
            RestartPC,
            Minimize,
            Restore,
            ShowPicture,
            ShowWebPage,
            PlayAudioFile,
            LoadSnapImage,
            LoadBackgroundImage,
            MsgBox
        }

        #endregion

        #region Structs

        public struct Database
        {
            public string Category;
            public string Year;
            public string Developer;
            public string Description;
        }

        public struct Mame_Info
        {
            public string Players;
            public string Control;
            public string ParentRom;
        }

        /// <summary>
        /// Database and Mame_Info are nested by value, so assigning a Game_Info copies all of their
        /// fields along with it.
        /// </summary>
        public struct Game_Info
        {
            public string EmulatorName;
            public string GameName;
            public string ROMPath;
            public string ROMName;
            public Database GameData;
            public Mame_Info MameInfo;
        }

        #endregion

        #region Class Variables

        /// <summary>
        /// Created with each instance, so it is not null unless it is reassigned; it hands strings
        /// out in first-in, first-out order.
        /// </summary>
        public Queue<string> GameExEventQueue = new Queue<string>();

        private bool disposed = false;

        #endregion

        #region Constructor

        public Plugin()
        {

        }

        #endregion

        #endregion
    }
}
