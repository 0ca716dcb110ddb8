using System;
using System.Runtime.InteropServices;
using System.Text;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;

namespace PluginManager
{
    /// <summary>
    /// Wraps one native plugin DLL. Every call goes through an export address found once in the
    /// constructor. The library stays loaded until Dispose, so those addresses stay valid only
    /// until then.
    /// </summary>
    internal class NativePlugin : IDisposable
    {
        #region DLL funtions


        [DllImport("kernel32", EntryPoint = "LoadLibrary")]
        public static extern IntPtr LoadLibrary(string lpLibFileName);

        [DllImport("kernel32", EntryPoint = "SetDllDirectory")]
        public static extern bool SetDllDirectory(string lpPathName);
        [DllImport("kernel32", EntryPoint = "FreeLibrary")]
        public static extern bool FreeLibrary(IntPtr hLibModule);
        [DllImport("kernel32", EntryPoint = "GetProcAddress", CharSet = CharSet.Ansi)]
        public static extern IntPtr GetProcAddress(IntPtr hModule, string lpProcName);

        /// <summary>
        /// All imports below bind to the same InvokeFunc entry in Invoke, each with its own
        /// signature. The first argument is always the export address in ptrFunc. The remaining
        /// arguments must match the plugin export's parameters exactly, because nothing checks them
        /// at run time. CharSet.Unicode affects only the string parameters; returned strings are
        /// read as ANSI below.
        /// </summary>
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Initialize(IntPtr ptrFunc, IntPtr GameExInfo);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern int Plugin_Configure(IntPtr ptrFunc);
        /// <summary>
        /// Only the array is passed, not its length, so the plugin must already know how many
        /// buttons to read. Each bool element is marshaled as a four-byte Win32 BOOL.
        /// </summary>
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Input_Joystick(IntPtr ptrFunc, bool[] Buttons);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Input_MCERemote(IntPtr ptrFunc, Int32 Key, Int32 Command, Int32 Raw);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Input_Keyboard(IntPtr ptrFunc, Int32 code, bool usingdirectinput);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Event_GameExControl(IntPtr ptrFunc, Int32 type);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Event_MenuChange(IntPtr ptrFunc, Int32 MenuNumber);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern void Plugin_Event_App_Exit(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern void Plugin_Event_Timer(IntPtr ptrFunc, IntPtr GameInfo);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Event_EmulatorLoad(IntPtr ptrFunc, StringBuilder EmuName);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern void Plugin_Event_GameShowInfo(IntPtr ptrFunc, IntPtr GameInfo);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern void Plugin_Event_GameSelect(IntPtr ptrFunc, IntPtr GameInfo);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Event_GameRun(IntPtr ptrFunc, IntPtr GameInfo);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern void Plugin_Event_GameExit(IntPtr ptrFunc, IntPtr GameInfo);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern void Plugin_Event_MAMEListUpdate(IntPtr ptrFunc, Int32 Type, StringBuilder MAMEROMPath, StringBuilder MAMEPath, StringBuilder MAMEExe);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Event_ScreenSaver(IntPtr ptrFunc, Int32 Type);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern bool Plugin_Event_Favourites(IntPtr ptrFunc, Int32 Type, IntPtr GameInfo);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern IntPtr Plugin_App_GetEvent(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern void Plugin_Dispose(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern IntPtr Plugin_Name(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern IntPtr Plugin_Version(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern IntPtr Plugin_Author(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern IntPtr Plugin_Description(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern Int32 Plugin_PluginType(IntPtr ptrFunc);
        [DllImport("Invoke", EntryPoint = "InvokeFunc", CharSet = CharSet.Unicode)]
        public static extern IntPtr Plugin_PluginVersion(IntPtr ptrFunc);
        #endregion

        private bool disposed = false;
        private string m_dllFile;
        private string m_dllDir;
        private IntPtr m_dll;

        /// <summary>
        /// Each pointer stays zero unless its export was found. When LoadLibrary fails or
        /// IsGameExPlugin is missing, the constructor returns early and all of them stay zero.
        /// </summary>
        private IntPtr ptr_IsGameExPlugin = System.IntPtr.Zero;
        private IntPtr ptr_Initialize = System.IntPtr.Zero;
        private IntPtr ptr_Configure = System.IntPtr.Zero;
        private IntPtr ptr_Input_Joystick = System.IntPtr.Zero;
        private IntPtr ptr_Input_MCERemote = System.IntPtr.Zero;
        private IntPtr ptr_Input_Keyboard = System.IntPtr.Zero;
        private IntPtr ptr_Event_GameExControl = System.IntPtr.Zero;
        private IntPtr ptr_Event_MenuChange = System.IntPtr.Zero;
        private IntPtr ptr_Event_App_Exit = System.IntPtr.Zero;
        private IntPtr ptr_Event_Timer = System.IntPtr.Zero;
        private IntPtr ptr_Event_EmulatorLoad = System.IntPtr.Zero;
        private IntPtr ptr_Event_GameShowInfo = System.IntPtr.Zero;
        private IntPtr ptr_Event_GameSelect = System.IntPtr.Zero;
        private IntPtr ptr_Event_GameRun = System.IntPtr.Zero;
        private IntPtr ptr_Event_GameExit = System.IntPtr.Zero;
        private IntPtr ptr_Event_MAMEListUpdate = System.IntPtr.Zero;
        private IntPtr ptr_Event_ScreenSaver = System.IntPtr.Zero;
        private IntPtr ptr_Event_Favourites = System.IntPtr.Zero;
        private IntPtr ptr_App_GetEvent = System.IntPtr.Zero;
        private IntPtr ptr_Dispose = System.IntPtr.Zero;
        private IntPtr ptr_Name = System.IntPtr.Zero;
        private IntPtr ptr_Version = System.IntPtr.Zero;
        private IntPtr ptr_Author = System.IntPtr.Zero;
        private IntPtr ptr_Description = System.IntPtr.Zero;
        private IntPtr ptr_PluginType = System.IntPtr.Zero;
        private IntPtr ptr_PluginVersion = System.IntPtr.Zero;

        

        /// <summary>
        /// Load the native DLL and create a new class instance
        /// </summary>
        /// <param name="DLLFile">The native plugin DLL file</param>
        /// <returns>New class instance of NativePlugin</returns>
        public NativePlugin(string DLLFile)
        {
            // Kept so Dispose can free the module.
            m_dllFile = DLLFile;
            m_dllDir = Path.GetDirectoryName(DLLFile);
            // Must run before LoadLibrary, so that DLLs the plugin depends on are also searched
            // for in the plugin's own folder. The setting is process-wide and stays in effect for
            // later loads until it is changed again.
            NativePlugin.SetDllDirectory(m_dllDir);

            // Load the function library
            m_dll = NativePlugin.LoadLibrary(m_dllFile);
            // Load failure is not reported by an exception. The instance is left with every export
            // pointer at zero.
            if (m_dll == IntPtr.Zero)
            {
                return;
            }
            // Only the presence of this export is tested; it is never called. When it is missing,
            // no other export is looked up.
            ptr_IsGameExPlugin = NativePlugin.GetProcAddress(m_dll, "IsGameExPlugin");
            if (ptr_IsGameExPlugin == IntPtr.Zero)
            {
                return;
            }
            // An export the plugin does not provide leaves its field at zero; the lookups do not
            // fail.
            ptr_Initialize = NativePlugin.GetProcAddress(m_dll, "Initialize");
            ptr_Configure = NativePlugin.GetProcAddress(m_dll, "Configure");
            ptr_Input_Joystick = NativePlugin.GetProcAddress(m_dll, "Input_Joystick");
            ptr_Input_MCERemote = NativePlugin.GetProcAddress(m_dll, "Input_MCERemote");
            ptr_Input_Keyboard = NativePlugin.GetProcAddress(m_dll, "Input_Keyboard");
            ptr_Event_GameExControl = NativePlugin.GetProcAddress(m_dll, "Event_GameExControl");
            ptr_Event_MenuChange = NativePlugin.GetProcAddress(m_dll, "Event_MenuChange");
            ptr_Event_App_Exit = NativePlugin.GetProcAddress(m_dll, "Event_App_Exit");
            ptr_Event_Timer = NativePlugin.GetProcAddress(m_dll, "Event_Timer");
            ptr_Event_EmulatorLoad = NativePlugin.GetProcAddress(m_dll, "Event_EmulatorLoad");
            ptr_Event_GameShowInfo = NativePlugin.GetProcAddress(m_dll, "Event_GameShowInfo");
            ptr_Event_GameSelect = NativePlugin.GetProcAddress(m_dll, "Event_GameSelect");
            ptr_Event_GameRun = NativePlugin.GetProcAddress(m_dll, "Event_GameRun");
            ptr_Event_GameExit = NativePlugin.GetProcAddress(m_dll, "Event_GameExit");
            ptr_Event_MAMEListUpdate = NativePlugin.GetProcAddress(m_dll, "Event_MAMEListUpdate");
            ptr_Event_ScreenSaver = NativePlugin.GetProcAddress(m_dll, "Event_ScreenSaver");
            ptr_Event_Favourites = NativePlugin.GetProcAddress(m_dll, "Event_Favourites");
            ptr_App_GetEvent = NativePlugin.GetProcAddress(m_dll, "App_GetEvent");
            ptr_Dispose = NativePlugin.GetProcAddress(m_dll, "Dispose");
            ptr_Name = NativePlugin.GetProcAddress(m_dll, "Name");
            ptr_Version = NativePlugin.GetProcAddress(m_dll, "Version");
            ptr_Author = NativePlugin.GetProcAddress(m_dll, "Author");
            ptr_Description = NativePlugin.GetProcAddress(m_dll, "Description");
            ptr_PluginType = NativePlugin.GetProcAddress(m_dll, "PluginType");
            ptr_PluginVersion = NativePlugin.GetProcAddress(m_dll, "PluginVersion");
          
        }


        /// <summary>
        /// Called when GameEx starts, to pass the GameExInfo structre to the plugin
        /// </summary>
        /// <param name="GameExInfo">The GameExInfo structure</param>
        /// <returns>True for successful initializion, false for failure</returns>
        public bool Initialize(GameExInfo GameExInfo)
        {
            // The struct is copied into unmanaged memory that lives only for this call. The plugin
            // must copy anything it wants to keep, because the block is freed as soon as the call
            // returns.
            IntPtr lpStruct = Marshal.AllocCoTaskMem(Marshal.SizeOf(typeof(GameExInfo)));
            // false is correct here because the block is freshly allocated and holds nothing to
            // release yet.
            Marshal.StructureToPtr(GameExInfo, lpStruct, false);
            bool ret = Plugin_Initialize(this.ptr_Initialize, lpStruct);
            // Releases any strings or sub-buffers that StructureToPtr allocated for the fields. It
            // must come before FreeCoTaskMem, which frees only the outer block.
            Marshal.DestroyStructure(lpStruct, typeof(GameExInfo));
            Marshal.FreeCoTaskMem(lpStruct);
            return ret;
        }


        /// <summary>
        /// Called when configuration dialog is requested
        /// </summary>
        public void Configure()
        {
            NativePlugin.Plugin_Configure(this.ptr_Configure);
        }

        #region Input functions

        /// <summary>
        /// Called when joystick input is received
        /// </summary>
        /// <param name="Buttons">An array of joystick button states</param>
        /// <returns>True if the message has been handled, false otherwise</returns>
        public bool Input_Joystick(bool[] Buttons)
        {
            // The returned Win32 BOOL maps to true for any nonzero value.
            return NativePlugin.Plugin_Input_Joystick(this.ptr_Input_Joystick, Buttons);
        }

        /// <summary>
        /// Called when MCE remote input is received
        /// </summary>
        /// <param name="Key">The key message</param>
        /// <param name="Command">The command message</param>
        /// <param name="Raw">The raw message</param>
        /// <returns>True if the message has been handled, false otherwise</returns>
        public bool Input_MCERemote(Int32 Key, Int32 Command, Int32 Raw)
        {
            return NativePlugin.Plugin_Input_MCERemote(this.ptr_Input_MCERemote, Key, Command, Raw);
        }

        /// <summary>
        /// Called when keyboard input is received
        /// </summary>
        /// <param name="Code">The code for the key just pressed</param>
        /// <param name="UsingDirectInput">Were the keys selected using direct input, or another input method</param>
        /// <returns>True if the message has been handled, false otherwise</returns>
        public bool Input_Keyboard(Int32 Code, bool UsingDirectInput)
        {
            return NativePlugin.Plugin_Input_Keyboard(this.ptr_Input_Keyboard, Code, UsingDirectInput);
        }

        #endregion

        #region Event functions

        /// <summary>
        /// Called when a GamrEx control action is started or completed
        /// </summary>
        /// <param name="Type">Start/end type</param>
        /// <returns>True if the message has been handled, false otherwise</returns>
        public bool Event_GameExControl(Int32 Type)
        {
            return NativePlugin.Plugin_Event_GameExControl(this.ptr_Event_GameExControl, Type);
        }

        /// <summary>
        /// Called when GameEx has changed menus
        /// </summary>
        /// <param name="MenuNumber">The current menu number</param>
        /// <returns>True if the message has been handled, false otherwise</returns>
        public bool Event_MenuChange(Int32 MenuNumber)
        {
            return NativePlugin.Plugin_Event_MenuChange(this.ptr_Event_MenuChange, MenuNumber);
        }

        /// <summary>
        /// Called when GameEx is exiting. Plugins MUST respond to this event
        /// </summary>
        public void Event_App_Exit()
        {
            NativePlugin.Plugin_Event_App_Exit(this.ptr_Event_App_Exit);
        }

        /// <summary>
        /// Repeatedly called for each game that is current selected in GameEx
        /// </summary>
        /// <param name="GameInfo">Game information structure</param>
        public void Event_Timer(Plugin.Game_Info GameInfo)
        {
            // Same marshal, call, destroy, free sequence as Initialize. The plugin must not hold
            // the pointer after returning.
            IntPtr lpStruct = Marshal.AllocCoTaskMem(Marshal.SizeOf(typeof(Plugin.Game_Info)));
            Marshal.StructureToPtr(GameInfo, lpStruct, false);
            NativePlugin.Plugin_Event_Timer(this.ptr_Event_Timer, lpStruct);
            Marshal.DestroyStructure(lpStruct, typeof(Plugin.Game_Info));
            Marshal.FreeCoTaskMem(lpStruct);
        }

        /// <summary>
        /// Called when GameEx loads an emulator
        /// </summary>
        /// <param name="EmuName">The emulator name</param>
        /// <returns>True if the request is being handled</returns>
        public bool Event_EmulatorLoad(string EmuName)
        {
            // The builder starts with the name's length as its content, and a null name gives an
            // empty buffer. It is marshaled as a wide-character buffer. Any change the plugin
            // makes is discarded, since the builder is not read after the call.
            StringBuilder SB = new StringBuilder(EmuName);
            return NativePlugin.Plugin_Event_EmulatorLoad(this.ptr_Event_EmulatorLoad, SB);
        }

        /// <summary>
        /// Called when GameEx loads information on a game, example is strolling through games in the carousel or list
        /// </summary>
        /// <param name="GameInfo">The game information</param>
        public void Event_GameShowInfo(Plugin.Game_Info GameInfo)
        {
            // Same short-lived struct copy as Initialize.
            IntPtr lpStruct = Marshal.AllocCoTaskMem(Marshal.SizeOf(typeof(Plugin.Game_Info)));
            Marshal.StructureToPtr(GameInfo, lpStruct, false);
            NativePlugin.Plugin_Event_GameShowInfo(this.ptr_Event_GameShowInfo, lpStruct);
            Marshal.DestroyStructure(lpStruct, typeof(Plugin.Game_Info));
            Marshal.FreeCoTaskMem(lpStruct);
        }

        /// <summary>
        /// Called when GameEx selects a game, at the same time as the GameShowInfo event
        /// </summary>
        /// <param name="GameInfo">Game information structure</param>
        public void Event_GameSelect(Plugin.Game_Info GameInfo)
        {
            // Same short-lived struct copy as Initialize.
            IntPtr lpStruct = Marshal.AllocCoTaskMem(Marshal.SizeOf(typeof(Plugin.Game_Info)));
            Marshal.StructureToPtr(GameInfo, lpStruct, false);
            NativePlugin.Plugin_Event_GameSelect(this.ptr_Event_GameSelect, lpStruct);
            Marshal.DestroyStructure(lpStruct, typeof(Plugin.Game_Info));
            Marshal.FreeCoTaskMem(lpStruct);
        }

        /// <summary>
        /// Called when GameEx runs a game
        /// </summary>
        /// <param name="GameInfo">Game information structure</param>
        /// <returns>True if you want to prevent this action</returns>
        public bool Event_GameRun(Plugin.Game_Info GameInfo)
        {
            // ret is taken before the memory is released, so the plugin's answer survives cleanup.
            // true asks that the run be prevented.
            IntPtr lpStruct = Marshal.AllocCoTaskMem(Marshal.SizeOf(typeof(Plugin.Game_Info)));
            Marshal.StructureToPtr(GameInfo, lpStruct, false);
            bool ret = NativePlugin.Plugin_Event_GameRun(this.ptr_Event_GameRun, lpStruct);
            Marshal.DestroyStructure(lpStruct, typeof(Plugin.Game_Info));
            Marshal.FreeCoTaskMem(lpStruct);
            return ret;
        }

        /// <summary>
        /// Called when GameEx exits a game and resumes
        /// </summary>
        /// <param name="GameInfo">Game information structure</param>
        public void Event_GameExit(Plugin.Game_Info GameInfo)
        {
            // Same short-lived struct copy as Initialize.
            IntPtr lpStruct = Marshal.AllocCoTaskMem(Marshal.SizeOf(typeof(Plugin.Game_Info)));
            Marshal.StructureToPtr(GameInfo, lpStruct, false);
            NativePlugin.Plugin_Event_GameExit(this.ptr_Event_GameExit, lpStruct);
            Marshal.DestroyStructure(lpStruct, typeof(Plugin.Game_Info));
            Marshal.FreeCoTaskMem(lpStruct);
        }

        /// <summary>
        /// Called when the MAME XML has been updated in any way, due to a user action, or a scan, or if data has been loaded
        /// from the XML
        /// </summary>
        /// <param name="Type">The type of operation</param>
        /// <param name="MAMEROMPath">The MAME ROM path</param>
        /// <param name="MAMEPath">The MAME path</param>
        /// <param name="MAMEExe">The MAME executable</param>
        public void Event_MAMEListUpdate(Int32 Type, string MAMEROMPath, string MAMEPath, string MAMEExe)
        {
            // Each path becomes a separate wide-character buffer sized to its text. A null path
            // arrives as an empty string, not a null pointer.
            StringBuilder SB_MAMEROMPath = new StringBuilder(MAMEROMPath);
            StringBuilder SB_MAMEPath = new StringBuilder(MAMEPath);
            StringBuilder SB_MAMEExe = new StringBuilder(MAMEExe);

            NativePlugin.Plugin_Event_MAMEListUpdate(this.ptr_Event_MAMEListUpdate, Type, SB_MAMEROMPath, SB_MAMEPath, SB_MAMEExe);
        }

        /// <summary>
        /// Called if a screen saver starts and ends
        /// </summary>
        /// <param name="Type">Type of event, start or end</param>
        /// <returns>True if the plugin has handled the request</returns>
        public bool Event_ScreenSaver(Int32 Type)
        {
            return NativePlugin.Plugin_Event_ScreenSaver(this.ptr_Event_ScreenSaver, Type);
        }

        /// <summary>
        /// Called if a game is added or removed from GameEx favourites
        /// </summary>
        /// <param name="Type">Type of event, added or removed</param>
        /// <param name="GameInfo">Game information structure</param>
        /// <returns>True if the plugin has handled the request</returns>
        public bool Event_Favourites(Int32 Type, Plugin.Game_Info GameInfo)
        {
            // Same short-lived struct copy as Initialize.
            IntPtr lpStruct = Marshal.AllocCoTaskMem(Marshal.SizeOf(typeof(Plugin.Game_Info)));
            Marshal.StructureToPtr(GameInfo, lpStruct, false);
            bool ret = NativePlugin.Plugin_Event_Favourites(this.ptr_Event_Favourites, Type, lpStruct);
            Marshal.DestroyStructure(lpStruct, typeof(Plugin.Game_Info));
            Marshal.FreeCoTaskMem(lpStruct);
            return ret;
        }

        #endregion


        /// <summary>
        /// Gets event send from the plugin. Returns null if no message is available
        /// </summary>
        public string App_GetEvent()
        {
            // The plugin owns the returned buffer. PtrToStringAnsi copies it into a managed string
            // and never frees it, so the buffer need only stay valid until this call returns. A
            // zero pointer yields null, which signals that no message is queued.
            return Marshal.PtrToStringAnsi(NativePlugin.Plugin_App_GetEvent(this.ptr_App_GetEvent));
        }

        /// <summary>
        /// Called when the app is closing, after an Event_App_Exit event
        /// </summary>
        public void Shutdown()
        {
            // Calls the plugin's own Dispose export. It must run while the library is still
            // loaded.
            NativePlugin.Plugin_Dispose(this.ptr_Dispose);
        }

        #region Properties

        /// <summary>
        /// The plugin name
        /// </summary>
        public string Name
        {
            // The text is copied from the plugin's buffer, and the buffer is left for the plugin
            // to manage. A zero return gives null.
            get { return Marshal.PtrToStringAnsi(NativePlugin.Plugin_Name(this.ptr_Name)); }
        }

        /// <summary>
        /// The plugin version
        /// </summary>
        public string Version
        {
            get { return Marshal.PtrToStringAnsi(NativePlugin.Plugin_Version(this.ptr_Version)); }
        }

        /// <summary>
        /// The plugin author
        /// </summary>
        public string Author
        {
            get { return Marshal.PtrToStringAnsi(NativePlugin.Plugin_Author(this.ptr_Author)); }
        }

        /// <summary>
        /// The description of the plugin
        /// </summary>
        public string Description
        {
            get { return Marshal.PtrToStringAnsi(NativePlugin.Plugin_Description(this.ptr_Description)); }
        }

        /// <summary>
        /// The plugin types this plugin is compatible with
        /// </summary>
        public Plugin_Type PluginType
        {
            // The cast does not check the value. A number with no matching Plugin_Type member
            // passes through as an undefined enum value.
            get { return (Plugin_Type)NativePlugin.Plugin_PluginType(this.ptr_PluginType); }
        }

        /// <summary>
        /// The version of the plugin. Needed so GameEx can start/stop plugin based on this info
        /// </summary>
        public string PluginVersion
        {
            get { return Marshal.PtrToStringAnsi(NativePlugin.Plugin_PluginVersion(this.ptr_PluginVersion)); }
        }

        /// <summary>
        /// Is this a GameEx native plugin, or is it a bridge to a ,NET plugin
        /// </summary>
        public bool IsGameExPlugin
        {
            // true only when the library loaded and exported IsGameExPlugin. In that case the
            // constructor also ran all the other export lookups.
            get { return this.ptr_IsGameExPlugin != System.IntPtr.Zero; }
        }

        #endregion

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Shutdown must come before FreeLibrary, because ptr_Dispose points into the module that
        /// FreeLibrary unloads. It is skipped when the library did not load or has no Dispose
        /// export. The disposed flag makes repeated Dispose calls do nothing, so the plugin is shut
        /// down and the module freed at most once.
        /// </summary>
        void Dispose(bool disposing)
        {
            if (!this.disposed)
            {
                if (this.ptr_Dispose != IntPtr.Zero)
                    this.Shutdown();
                NativePlugin.FreeLibrary(m_dll);
            }
            this.disposed = true;
        }
    }
}
