/*
 * Holds fixed tables of input code names and turns two of them into lookups when an instance is
 * built. KeyCodeMap pairs each KEYCODE_ name with a Windows virtual-key number. The constructor
 * copies that table into KeyHash (name to number), and GetKeyName scans the array the other way
 * (number to name). DefaultInputMaps gives, for each input name such as P1_BUTTON1 or UI_PAUSE,
 * the code strings bound to it by default; GenerateDefaultInputMap, which the constructor runs
 * once, stores those arrays in DefaultInputHash by name. The other string arrays and the LabelMap
 * and DescriptionMap tables are plain data that no member of this class reads. Dispose empties and
 * drops both hashes but leaves the arrays, so GetKeyName still works afterwards.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;

namespace GameEx
{
    using VirtualKeys = Win32.VirtualKeys;

    /// <summary>
    /// Implements IDisposable only to empty and release the two lookup tables built in the
    /// constructor. Every table below is an instance field initializer, so each new instance
    /// allocates its own copies of all the arrays. Building an instance also calls VkKeyScan once
    /// for every char row of KeyCodeMap. All the tables are public, writable fields, so callers can
    /// replace them or edit their rows. KeyHash and DefaultInputHash are filled only once, so they
    /// do not follow such edits.
    /// </summary>
    internal class MameManager : IDisposable
    {
        /// <summary>
        /// Name-to-number index over KeyCodeMap: "KEYCODE_MINUS" gives (int)Keys.OemMinus, which is
        /// 189, and KEYCODE_ENTER and KEYCODE_ENTER_PAD both give the same number. It is filled
        /// once by the constructor. The Dictionary indexer throws KeyNotFoundException for a
        /// missing name, such as "KEYCODE_BACKSLASH2" from KeyCodes or any JOYCODE_ name, so names
        /// taken from other tables should go through TryGetValue or ContainsKey. Keys compare
        /// case-sensitively. Dispose sets this field to null, and any later use of it throws
        /// NullReferenceException.
        /// </summary>
        public Dictionary<string, int> KeyHash;
        /// <summary>
        /// Untyped table from an input name (DefaultInputMap.Name) to that input's default code
        /// array. Values come back as object and must be cast to string[]. Unlike KeyHash, reading
        /// a key that is not there returns null instead of throwing, so ["P9_BUTTON1"] yields null.
        /// A null value can therefore mean either a missing name or a stored null Sequence. The
        /// arrays stored here are the same objects held by DefaultInputMaps, so a change to an
        /// element made through one is seen through the other. Dispose sets this field to null.
        /// </summary>
        public Hashtable DefaultInputHash;
        /// <summary>
        /// No member of this class assigns or reads this Bitmap, so it is null until a caller sets
        /// it. Dispose here touches only KeyHash and DefaultInputHash, so whoever assigns a bitmap
        /// to this field also decides when to dispose it.
        /// </summary>
        public Bitmap MameBak;
        /// <summary>
        /// Table order matters. GetKeyName returns the first entry whose code matches, and two
        /// names can share one code. KEYCODE_ENTER and KEYCODE_ENTER_PAD both use VK_RETURN, so a
        /// reverse lookup of VK_RETURN always gives KEYCODE_ENTER. Char entries go through
        /// VkKeyScan and depend on the current keyboard layout. Int entries such as
        /// (int)Keys.OemMinus pick the int constructor and are stored unchanged. KEYCODE_PRTSCR
        /// is stored as 0, so GetKeyName(0) returns it.
        /// </summary>
        public MameManager.KeyCodeNode[] KeyCodeMap = new MameManager.KeyCodeNode[]
        {
            new MameManager.KeyCodeNode("KEYCODE_ESC", VirtualKeys.VK_ESCAPE),             new MameManager.KeyCodeNode("KEYCODE_1", '1'),
            new MameManager.KeyCodeNode("KEYCODE_2", '2'),             new MameManager.KeyCodeNode("KEYCODE_3", '3'),
            new MameManager.KeyCodeNode("KEYCODE_4", '4'),             new MameManager.KeyCodeNode("KEYCODE_5", '5'),
            new MameManager.KeyCodeNode("KEYCODE_6", '6'),             new MameManager.KeyCodeNode("KEYCODE_7", '7'),
            new MameManager.KeyCodeNode("KEYCODE_8", '8'),             new MameManager.KeyCodeNode("KEYCODE_9", '9'),
            new MameManager.KeyCodeNode("KEYCODE_0", '0'),             new MameManager.KeyCodeNode("KEYCODE_MINUS", (int)Keys.OemMinus),
            new MameManager.KeyCodeNode("KEYCODE_EQUALS", (int)Keys.Oemplus),             new MameManager.KeyCodeNode("KEYCODE_BACKSPACE", VirtualKeys.VK_BACK),
            new MameManager.KeyCodeNode("KEYCODE_TAB", VirtualKeys.VK_TAB),             new MameManager.KeyCodeNode("KEYCODE_Q", 'Q'),
            new MameManager.KeyCodeNode("KEYCODE_W", 'W'),             new MameManager.KeyCodeNode("KEYCODE_E", 'E'),
            new MameManager.KeyCodeNode("KEYCODE_R", 'R'),             new MameManager.KeyCodeNode("KEYCODE_T", 'T'),
            new MameManager.KeyCodeNode("KEYCODE_Y", 'Y'),             new MameManager.KeyCodeNode("KEYCODE_U", 'U'),
            new MameManager.KeyCodeNode("KEYCODE_I", 'I'),             new MameManager.KeyCodeNode("KEYCODE_O", 'O'),
            new MameManager.KeyCodeNode("KEYCODE_P", 'P'),             new MameManager.KeyCodeNode("KEYCODE_OPENBRACE", (int)Keys.OemOpenBrackets),
            new MameManager.KeyCodeNode("KEYCODE_CLOSEBRACE", (int)Keys.OemCloseBrackets),             new MameManager.KeyCodeNode("KEYCODE_ENTER", VirtualKeys.VK_RETURN),
            new MameManager.KeyCodeNode("KEYCODE_LCONTROL", VirtualKeys.VK_LCONTROL),             new MameManager.KeyCodeNode("KEYCODE_A", 'A'),
            new MameManager.KeyCodeNode("KEYCODE_S", 'S'),             new MameManager.KeyCodeNode("KEYCODE_D", 'D'),
            new MameManager.KeyCodeNode("KEYCODE_F", 'F'),             new MameManager.KeyCodeNode("KEYCODE_G", 'G'),
            new MameManager.KeyCodeNode("KEYCODE_H", 'H'),             new MameManager.KeyCodeNode("KEYCODE_J", 'J'),
            new MameManager.KeyCodeNode("KEYCODE_K", 'K'),             new MameManager.KeyCodeNode("KEYCODE_L", 'L'),
            new MameManager.KeyCodeNode("KEYCODE_COLON", (int)Keys.OemSemicolon),             new MameManager.KeyCodeNode("KEYCODE_QUOTE", (int)Keys.OemQuotes),
            new MameManager.KeyCodeNode("KEYCODE_TILDE", (int)Keys.Oemtilde),             new MameManager.KeyCodeNode("KEYCODE_LSHIFT", VirtualKeys.VK_LSHIFT),
            new MameManager.KeyCodeNode("KEYCODE_BACKSLASH", (int)Keys.OemPipe),             new MameManager.KeyCodeNode("KEYCODE_Z", 'Z'),
            new MameManager.KeyCodeNode("KEYCODE_X", 'X'),             new MameManager.KeyCodeNode("KEYCODE_C", 'C'),
            new MameManager.KeyCodeNode("KEYCODE_V", 'V'),             new MameManager.KeyCodeNode("KEYCODE_B", 'B'),
            new MameManager.KeyCodeNode("KEYCODE_N", 'N'),             new MameManager.KeyCodeNode("KEYCODE_M", 'M'),
            new MameManager.KeyCodeNode("KEYCODE_COMMA", (int)Keys.Oemcomma),             new MameManager.KeyCodeNode("KEYCODE_STOP", (int)Keys.OemPeriod),
            new MameManager.KeyCodeNode("KEYCODE_SLASH", (int)Keys.OemQuestion),             new MameManager.KeyCodeNode("KEYCODE_RSHIFT", VirtualKeys.VK_RSHIFT),
            new MameManager.KeyCodeNode("KEYCODE_ASTERISK", VirtualKeys.VK_MULTIPLY),             new MameManager.KeyCodeNode("KEYCODE_LALT", VirtualKeys.VK_LMENU),
            new MameManager.KeyCodeNode("KEYCODE_SPACE", VirtualKeys.VK_SPACE),             new MameManager.KeyCodeNode("KEYCODE_CAPSLOCK", VirtualKeys.VK_CAPITAL),
            new MameManager.KeyCodeNode("KEYCODE_F1", VirtualKeys.VK_F1),             new MameManager.KeyCodeNode("KEYCODE_F2", VirtualKeys.VK_F2),
            new MameManager.KeyCodeNode("KEYCODE_F3", VirtualKeys.VK_F3),             new MameManager.KeyCodeNode("KEYCODE_F4", VirtualKeys.VK_F4),
            new MameManager.KeyCodeNode("KEYCODE_F5", VirtualKeys.VK_F5),             new MameManager.KeyCodeNode("KEYCODE_F6", VirtualKeys.VK_F6),
            new MameManager.KeyCodeNode("KEYCODE_F7", VirtualKeys.VK_F7),             new MameManager.KeyCodeNode("KEYCODE_F8", VirtualKeys.VK_F8),
            new MameManager.KeyCodeNode("KEYCODE_F9", VirtualKeys.VK_F9),             new MameManager.KeyCodeNode("KEYCODE_F10", VirtualKeys.VK_F10),
            new MameManager.KeyCodeNode("KEYCODE_NUMLOCK", VirtualKeys.VK_NUMLOCK),             new MameManager.KeyCodeNode("KEYCODE_SCRLOCK", VirtualKeys.VK_SCROLL),
            new MameManager.KeyCodeNode("KEYCODE_7_PAD", VirtualKeys.VK_NUMPAD7),             new MameManager.KeyCodeNode("KEYCODE_8_PAD", VirtualKeys.VK_NUMPAD8),
            new MameManager.KeyCodeNode("KEYCODE_9_PAD", VirtualKeys.VK_NUMPAD9),             new MameManager.KeyCodeNode("KEYCODE_MINUS_PAD", VirtualKeys.VK_SUBTRACT),
            new MameManager.KeyCodeNode("KEYCODE_4_PAD", VirtualKeys.VK_NUMPAD4),             new MameManager.KeyCodeNode("KEYCODE_5_PAD", VirtualKeys.VK_NUMPAD5),
            new MameManager.KeyCodeNode("KEYCODE_6_PAD", VirtualKeys.VK_NUMPAD6),             new MameManager.KeyCodeNode("KEYCODE_PLUS_PAD", VirtualKeys.VK_ADD),
            new MameManager.KeyCodeNode("KEYCODE_1_PAD", VirtualKeys.VK_NUMPAD1),             new MameManager.KeyCodeNode("KEYCODE_2_PAD", VirtualKeys.VK_NUMPAD2),
            new MameManager.KeyCodeNode("KEYCODE_3_PAD", VirtualKeys.VK_NUMPAD3),             new MameManager.KeyCodeNode("KEYCODE_0_PAD", VirtualKeys.VK_NUMPAD0),
            new MameManager.KeyCodeNode("KEYCODE_DEL_PAD", VirtualKeys.VK_DECIMAL),             new MameManager.KeyCodeNode("KEYCODE_F11", VirtualKeys.VK_F11),
            new MameManager.KeyCodeNode("KEYCODE_F12", VirtualKeys.VK_F12),             new MameManager.KeyCodeNode("KEYCODE_F13", VirtualKeys.VK_F13),
            new MameManager.KeyCodeNode("KEYCODE_F14", VirtualKeys.VK_F14),             new MameManager.KeyCodeNode("KEYCODE_F15", VirtualKeys.VK_F15),
            new MameManager.KeyCodeNode("KEYCODE_ENTER_PAD", VirtualKeys.VK_RETURN),             new MameManager.KeyCodeNode("KEYCODE_RCONTROL", VirtualKeys.VK_RCONTROL),
            new MameManager.KeyCodeNode("KEYCODE_SLASH_PAD", VirtualKeys.VK_DIVIDE),             new MameManager.KeyCodeNode("KEYCODE_PRTSCR", 0),
            new MameManager.KeyCodeNode("KEYCODE_RALT", VirtualKeys.VK_RMENU),             new MameManager.KeyCodeNode("KEYCODE_HOME", VirtualKeys.VK_HOME),
            new MameManager.KeyCodeNode("KEYCODE_UP", VirtualKeys.VK_UP),             new MameManager.KeyCodeNode("KEYCODE_PGUP", VirtualKeys.VK_PRIOR),
            new MameManager.KeyCodeNode("KEYCODE_LEFT", VirtualKeys.VK_LEFT),             new MameManager.KeyCodeNode("KEYCODE_RIGHT", VirtualKeys.VK_RIGHT),
            new MameManager.KeyCodeNode("KEYCODE_END", VirtualKeys.VK_END),             new MameManager.KeyCodeNode("KEYCODE_DOWN", VirtualKeys.VK_DOWN),
            new MameManager.KeyCodeNode("KEYCODE_PGDN", VirtualKeys.VK_NEXT),             new MameManager.KeyCodeNode("KEYCODE_INSERT", VirtualKeys.VK_INSERT),
            new MameManager.KeyCodeNode("KEYCODE_DEL", VirtualKeys.VK_DELETE),             new MameManager.KeyCodeNode("KEYCODE_LWIN", VirtualKeys.VK_LWIN),
            new MameManager.KeyCodeNode("KEYCODE_RWIN", VirtualKeys.VK_RWIN),             new MameManager.KeyCodeNode("KEYCODE_MENU", VirtualKeys.VK_APPS),
            new MameManager.KeyCodeNode("KEYCODE_PAUSE", VirtualKeys.VK_PAUSE),             new MameManager.KeyCodeNode("KEYCODE_CANCEL", VirtualKeys.VK_CANCEL)
        };

        /// <summary>
        /// KEYCODE_ names in a different order from KeyCodeMap: letters A to Z, digits, keypad
        /// digits, F1 to F12, then the remaining keys. The two tables do not hold the same set.
        /// KEYCODE_BACKSLASH2 is listed here but has no KeyCodeMap row, so it has no KeyHash entry.
        /// KEYCODE_F13 to KEYCODE_F15 and KEYCODE_CANCEL have KeyCodeMap rows but are not listed
        /// here. Code that takes a name from this list and looks it up in KeyHash must allow for a
        /// miss. No member of this class reads the array.
        /// </summary>
        public string[] KeyCodes = new string[]
        {
            "KEYCODE_A", "KEYCODE_B", "KEYCODE_C", "KEYCODE_D", "KEYCODE_E", "KEYCODE_F", "KEYCODE_G", "KEYCODE_H", "KEYCODE_I", "KEYCODE_J", "KEYCODE_K", "KEYCODE_L", "KEYCODE_M", "KEYCODE_N", "KEYCODE_O", "KEYCODE_P", "KEYCODE_Q", "KEYCODE_R", "KEYCODE_S", "KEYCODE_T", "KEYCODE_U", "KEYCODE_V", "KEYCODE_W",
            "KEYCODE_X", "KEYCODE_Y", "KEYCODE_Z", "KEYCODE_0", "KEYCODE_1", "KEYCODE_2", "KEYCODE_3", "KEYCODE_4", "KEYCODE_5", "KEYCODE_6", "KEYCODE_7", "KEYCODE_8", "KEYCODE_9", "KEYCODE_0_PAD", "KEYCODE_1_PAD", "KEYCODE_2_PAD",
            "KEYCODE_3_PAD", "KEYCODE_4_PAD", "KEYCODE_5_PAD", "KEYCODE_6_PAD", "KEYCODE_7_PAD", "KEYCODE_8_PAD", "KEYCODE_9_PAD", "KEYCODE_F1", "KEYCODE_F2", "KEYCODE_F3", "KEYCODE_F4", "KEYCODE_F5", "KEYCODE_F6", "KEYCODE_F7", "KEYCODE_F8", "KEYCODE_F9",
            "KEYCODE_F10", "KEYCODE_F11", "KEYCODE_F12", "KEYCODE_ESC", "KEYCODE_TILDE", "KEYCODE_MINUS", "KEYCODE_EQUALS", "KEYCODE_BACKSPACE", "KEYCODE_TAB", "KEYCODE_OPENBRACE", "KEYCODE_CLOSEBRACE", "KEYCODE_ENTER", "KEYCODE_COLON", "KEYCODE_QUOTE", "KEYCODE_BACKSLASH", "KEYCODE_BACKSLASH2",
            "KEYCODE_COMMA", "KEYCODE_STOP", "KEYCODE_SLASH", "KEYCODE_SPACE", "KEYCODE_INSERT", "KEYCODE_DEL", "KEYCODE_HOME", "KEYCODE_END", "KEYCODE_PGUP", "KEYCODE_PGDN", "KEYCODE_LEFT", "KEYCODE_RIGHT", "KEYCODE_UP", "KEYCODE_DOWN", "KEYCODE_SLASH_PAD", "KEYCODE_ASTERISK",
            "KEYCODE_MINUS_PAD", "KEYCODE_PLUS_PAD", "KEYCODE_DEL_PAD", "KEYCODE_ENTER_PAD", "KEYCODE_PRTSCR", "KEYCODE_PAUSE", "KEYCODE_LSHIFT", "KEYCODE_RSHIFT", "KEYCODE_LCONTROL", "KEYCODE_RCONTROL", "KEYCODE_LALT", "KEYCODE_RALT", "KEYCODE_SCRLOCK", "KEYCODE_NUMLOCK", "KEYCODE_CAPSLOCK", "KEYCODE_LWIN",
            "KEYCODE_RWIN", "KEYCODE_MENU"
        };

        /// <summary>
        /// JOYCODE_ names grouped by device number 1 to 8. Devices 1 to 4 each have LEFT, RIGHT,
        /// UP, DOWN, BUTTON1 to BUTTON32, START and SELECT, which makes 38 names each. Devices 5 to
        /// 8 have only the buttons, START and SELECT, which makes 34 names each. Z_UP and Z_DOWN
        /// for all eight devices come last, so the list holds 4 × 38 + 4 × 34 + 16 = 304 names.
        /// Codes that DefaultInputMaps uses, such as JOYCODE_5_UP or JOYCODE_1_ANALOG_X, are not
        /// all in this list.
        /// </summary>
        public string[] JoystickCodes = new string[]
        {
            "JOYCODE_1_LEFT", "JOYCODE_1_RIGHT", "JOYCODE_1_UP", "JOYCODE_1_DOWN", "JOYCODE_1_BUTTON1", "JOYCODE_1_BUTTON2", "JOYCODE_1_BUTTON3", "JOYCODE_1_BUTTON4", "JOYCODE_1_BUTTON5", "JOYCODE_1_BUTTON6", "JOYCODE_1_BUTTON7", "JOYCODE_1_BUTTON8", "JOYCODE_1_BUTTON9", "JOYCODE_1_BUTTON10", "JOYCODE_1_BUTTON11", "JOYCODE_1_BUTTON12",
            "JOYCODE_1_BUTTON13", "JOYCODE_1_BUTTON14", "JOYCODE_1_BUTTON15", "JOYCODE_1_BUTTON16", "JOYCODE_1_BUTTON17", "JOYCODE_1_BUTTON18", "JOYCODE_1_BUTTON19", "JOYCODE_1_BUTTON20", "JOYCODE_1_BUTTON21", "JOYCODE_1_BUTTON22", "JOYCODE_1_BUTTON23", "JOYCODE_1_BUTTON24", "JOYCODE_1_BUTTON25", "JOYCODE_1_BUTTON26", "JOYCODE_1_BUTTON27", "JOYCODE_1_BUTTON28",
            "JOYCODE_1_BUTTON29", "JOYCODE_1_BUTTON30", "JOYCODE_1_BUTTON31", "JOYCODE_1_BUTTON32", "JOYCODE_1_START", "JOYCODE_1_SELECT", "JOYCODE_2_LEFT", "JOYCODE_2_RIGHT", "JOYCODE_2_UP", "JOYCODE_2_DOWN", "JOYCODE_2_BUTTON1", "JOYCODE_2_BUTTON2", "JOYCODE_2_BUTTON3", "JOYCODE_2_BUTTON4", "JOYCODE_2_BUTTON5", "JOYCODE_2_BUTTON6", "JOYCODE_2_BUTTON7",
            "JOYCODE_2_BUTTON8", "JOYCODE_2_BUTTON9", "JOYCODE_2_BUTTON10", "JOYCODE_2_BUTTON11", "JOYCODE_2_BUTTON12", "JOYCODE_2_BUTTON13", "JOYCODE_2_BUTTON14", "JOYCODE_2_BUTTON15", "JOYCODE_2_BUTTON16", "JOYCODE_2_BUTTON17", "JOYCODE_2_BUTTON18", "JOYCODE_2_BUTTON19", "JOYCODE_2_BUTTON20", "JOYCODE_2_BUTTON21", "JOYCODE_2_BUTTON22",
            "JOYCODE_2_BUTTON23", "JOYCODE_2_BUTTON24", "JOYCODE_2_BUTTON25", "JOYCODE_2_BUTTON26", "JOYCODE_2_BUTTON27", "JOYCODE_2_BUTTON28", "JOYCODE_2_BUTTON29", "JOYCODE_2_BUTTON30", "JOYCODE_2_BUTTON31", "JOYCODE_2_BUTTON32", "JOYCODE_2_START", "JOYCODE_2_SELECT", "JOYCODE_3_LEFT", "JOYCODE_3_RIGHT", "JOYCODE_3_UP", "JOYCODE_3_DOWN",
            "JOYCODE_3_BUTTON1", "JOYCODE_3_BUTTON2", "JOYCODE_3_BUTTON3", "JOYCODE_3_BUTTON4", "JOYCODE_3_BUTTON5", "JOYCODE_3_BUTTON6", "JOYCODE_3_BUTTON7", "JOYCODE_3_BUTTON8", "JOYCODE_3_BUTTON9", "JOYCODE_3_BUTTON10", "JOYCODE_3_BUTTON11", "JOYCODE_3_BUTTON12", "JOYCODE_3_BUTTON13", "JOYCODE_3_BUTTON14", "JOYCODE_3_BUTTON15", "JOYCODE_3_BUTTON16",
            "JOYCODE_3_BUTTON17", "JOYCODE_3_BUTTON18", "JOYCODE_3_BUTTON19", "JOYCODE_3_BUTTON20", "JOYCODE_3_BUTTON21", "JOYCODE_3_BUTTON22", "JOYCODE_3_BUTTON23", "JOYCODE_3_BUTTON24", "JOYCODE_3_BUTTON25", "JOYCODE_3_BUTTON26", "JOYCODE_3_BUTTON27", "JOYCODE_3_BUTTON28", "JOYCODE_3_BUTTON29", "JOYCODE_3_BUTTON30", "JOYCODE_3_BUTTON31", "JOYCODE_3_BUTTON32", "JOYCODE_3_START", "JOYCODE_3_SELECT", "JOYCODE_4_LEFT", "JOYCODE_4_RIGHT", "JOYCODE_4_UP", "JOYCODE_4_DOWN", "JOYCODE_4_BUTTON1", "JOYCODE_4_BUTTON2", "JOYCODE_4_BUTTON3", "JOYCODE_4_BUTTON4", "JOYCODE_4_BUTTON5", "JOYCODE_4_BUTTON6", "JOYCODE_4_BUTTON7", "JOYCODE_4_BUTTON8", "JOYCODE_4_BUTTON9", "JOYCODE_4_BUTTON10", "JOYCODE_4_BUTTON11", "JOYCODE_4_BUTTON12", "JOYCODE_4_BUTTON13", "JOYCODE_4_BUTTON14", "JOYCODE_4_BUTTON15", "JOYCODE_4_BUTTON16", "JOYCODE_4_BUTTON17", "JOYCODE_4_BUTTON18", "JOYCODE_4_BUTTON19", "JOYCODE_4_BUTTON20", "JOYCODE_4_BUTTON21", "JOYCODE_4_BUTTON22", "JOYCODE_4_BUTTON23", "JOYCODE_4_BUTTON24", "JOYCODE_4_BUTTON25", "JOYCODE_4_BUTTON26",
            "JOYCODE_4_BUTTON27", "JOYCODE_4_BUTTON28", "JOYCODE_4_BUTTON29", "JOYCODE_4_BUTTON30", "JOYCODE_4_BUTTON31", "JOYCODE_4_BUTTON32", "JOYCODE_4_START", "JOYCODE_4_SELECT", "JOYCODE_5_BUTTON1", "JOYCODE_5_BUTTON2", "JOYCODE_5_BUTTON3", "JOYCODE_5_BUTTON4", "JOYCODE_5_BUTTON5", "JOYCODE_5_BUTTON6", "JOYCODE_5_BUTTON7", "JOYCODE_5_BUTTON8",
            "JOYCODE_5_BUTTON9", "JOYCODE_5_BUTTON10", "JOYCODE_5_BUTTON11", "JOYCODE_5_BUTTON12", "JOYCODE_5_BUTTON13", "JOYCODE_5_BUTTON14", "JOYCODE_5_BUTTON15", "JOYCODE_5_BUTTON16", "JOYCODE_5_BUTTON17", "JOYCODE_5_BUTTON18", "JOYCODE_5_BUTTON19", "JOYCODE_5_BUTTON20", "JOYCODE_5_BUTTON21", "JOYCODE_5_BUTTON22", "JOYCODE_5_BUTTON23", "JOYCODE_5_BUTTON24",
            "JOYCODE_5_BUTTON25", "JOYCODE_5_BUTTON26", "JOYCODE_5_BUTTON27", "JOYCODE_5_BUTTON28", "JOYCODE_5_BUTTON29", "JOYCODE_5_BUTTON30", "JOYCODE_5_BUTTON31", "JOYCODE_5_BUTTON32", "JOYCODE_5_START", "JOYCODE_5_SELECT", "JOYCODE_6_BUTTON1", "JOYCODE_6_BUTTON2", "JOYCODE_6_BUTTON3", "JOYCODE_6_BUTTON4", "JOYCODE_6_BUTTON5", "JOYCODE_6_BUTTON6",
            "JOYCODE_6_BUTTON7", "JOYCODE_6_BUTTON8", "JOYCODE_6_BUTTON9", "JOYCODE_6_BUTTON10", "JOYCODE_6_BUTTON11", "JOYCODE_6_BUTTON12", "JOYCODE_6_BUTTON13", "JOYCODE_6_BUTTON14", "JOYCODE_6_BUTTON15", "JOYCODE_6_BUTTON16", "JOYCODE_6_BUTTON17", "JOYCODE_6_BUTTON18", "JOYCODE_6_BUTTON19", "JOYCODE_6_BUTTON20", "JOYCODE_6_BUTTON21", "JOYCODE_6_BUTTON22",
            "JOYCODE_6_BUTTON23", "JOYCODE_6_BUTTON24", "JOYCODE_6_BUTTON25", "JOYCODE_6_BUTTON26", "JOYCODE_6_BUTTON27", "JOYCODE_6_BUTTON28", "JOYCODE_6_BUTTON29", "JOYCODE_6_BUTTON30", "JOYCODE_6_BUTTON31", "JOYCODE_6_BUTTON32", "JOYCODE_6_START", "JOYCODE_6_SELECT", "JOYCODE_7_BUTTON1", "JOYCODE_7_BUTTON2", "JOYCODE_7_BUTTON3", "JOYCODE_7_BUTTON4",
            "JOYCODE_7_BUTTON5", "JOYCODE_7_BUTTON6", "JOYCODE_7_BUTTON7", "JOYCODE_7_BUTTON8", "JOYCODE_7_BUTTON9", "JOYCODE_7_BUTTON10", "JOYCODE_7_BUTTON11", "JOYCODE_7_BUTTON12", "JOYCODE_7_BUTTON13", "JOYCODE_7_BUTTON14", "JOYCODE_7_BUTTON15", "JOYCODE_7_BUTTON16", "JOYCODE_7_BUTTON17", "JOYCODE_7_BUTTON18", "JOYCODE_7_BUTTON19", "JOYCODE_7_BUTTON20",
            "JOYCODE_7_BUTTON21", "JOYCODE_7_BUTTON22", "JOYCODE_7_BUTTON23", "JOYCODE_7_BUTTON24", "JOYCODE_7_BUTTON25", "JOYCODE_7_BUTTON26", "JOYCODE_7_BUTTON27", "JOYCODE_7_BUTTON28", "JOYCODE_7_BUTTON29", "JOYCODE_7_BUTTON30", "JOYCODE_7_BUTTON31", "JOYCODE_7_BUTTON32", "JOYCODE_7_START", "JOYCODE_7_SELECT", "JOYCODE_8_BUTTON1", "JOYCODE_8_BUTTON2",
            "JOYCODE_8_BUTTON3", "JOYCODE_8_BUTTON4", "JOYCODE_8_BUTTON5", "JOYCODE_8_BUTTON6", "JOYCODE_8_BUTTON7", "JOYCODE_8_BUTTON8", "JOYCODE_8_BUTTON9", "JOYCODE_8_BUTTON10", "JOYCODE_8_BUTTON11", "JOYCODE_8_BUTTON12", "JOYCODE_8_BUTTON13", "JOYCODE_8_BUTTON14", "JOYCODE_8_BUTTON15", "JOYCODE_8_BUTTON16", "JOYCODE_8_BUTTON17", "JOYCODE_8_BUTTON18",
            "JOYCODE_8_BUTTON19", "JOYCODE_8_BUTTON20", "JOYCODE_8_BUTTON21", "JOYCODE_8_BUTTON22", "JOYCODE_8_BUTTON23", "JOYCODE_8_BUTTON24", "JOYCODE_8_BUTTON25", "JOYCODE_8_BUTTON26", "JOYCODE_8_BUTTON27", "JOYCODE_8_BUTTON28", "JOYCODE_8_BUTTON29", "JOYCODE_8_BUTTON30", "JOYCODE_8_BUTTON31", "JOYCODE_8_BUTTON32", "JOYCODE_8_START", "JOYCODE_8_SELECT", "JOYCODE_1_Z_UP",
            "JOYCODE_1_Z_DOWN", "JOYCODE_2_Z_UP", "JOYCODE_2_Z_DOWN", "JOYCODE_3_Z_UP", "JOYCODE_3_Z_DOWN", "JOYCODE_4_Z_UP", "JOYCODE_4_Z_DOWN", "JOYCODE_5_Z_UP", "JOYCODE_5_Z_DOWN", "JOYCODE_6_Z_UP", "JOYCODE_6_Z_DOWN", "JOYCODE_7_Z_UP", "JOYCODE_7_Z_DOWN", "JOYCODE_8_Z_UP", "JOYCODE_8_Z_DOWN"
        };

        /// <summary>
        /// MOUSECODE_ names for mice 1 to 8. The list starts with three buttons for each mouse,
        /// then UP, DOWN, LEFT and RIGHT for each, then Z_UP and Z_DOWN for each, giving 24 + 32 +
        /// 16 = 72 names. The ANALOG_X and ANALOG_Y mouse codes that DefaultInputMaps binds to
        /// paddles, dials, trackballs, lightguns and mouse axes are not in this list.
        /// </summary>
        public string[] MouseCodes = new string[]
        {
            "MOUSECODE_1_BUTTON1", "MOUSECODE_1_BUTTON2", "MOUSECODE_1_BUTTON3", "MOUSECODE_2_BUTTON1", "MOUSECODE_2_BUTTON2", "MOUSECODE_2_BUTTON3", "MOUSECODE_3_BUTTON1", "MOUSECODE_3_BUTTON2", "MOUSECODE_3_BUTTON3", "MOUSECODE_4_BUTTON1", "MOUSECODE_4_BUTTON2", "MOUSECODE_4_BUTTON3",            "MOUSECODE_5_BUTTON1", "MOUSECODE_5_BUTTON2", "MOUSECODE_5_BUTTON3", "MOUSECODE_6_BUTTON1", "MOUSECODE_6_BUTTON2", "MOUSECODE_6_BUTTON3", "MOUSECODE_7_BUTTON1", "MOUSECODE_7_BUTTON2", "MOUSECODE_7_BUTTON3", "MOUSECODE_8_BUTTON1",
            "MOUSECODE_8_BUTTON2", "MOUSECODE_8_BUTTON3", "MOUSECODE_1_UP", "MOUSECODE_1_DOWN", "MOUSECODE_1_LEFT", "MOUSECODE_1_RIGHT", "MOUSECODE_2_UP", "MOUSECODE_2_DOWN", "MOUSECODE_2_LEFT", "MOUSECODE_2_RIGHT", "MOUSECODE_3_UP", "MOUSECODE_3_DOWN", "MOUSECODE_3_LEFT", "MOUSECODE_3_RIGHT", "MOUSECODE_4_UP", "MOUSECODE_4_DOWN",
            "MOUSECODE_4_LEFT", "MOUSECODE_4_RIGHT", "MOUSECODE_5_UP", "MOUSECODE_5_DOWN", "MOUSECODE_5_LEFT", "MOUSECODE_5_RIGHT", "MOUSECODE_6_UP", "MOUSECODE_6_DOWN", "MOUSECODE_6_LEFT", "MOUSECODE_6_RIGHT", "MOUSECODE_7_UP", "MOUSECODE_7_DOWN", "MOUSECODE_7_LEFT", "MOUSECODE_7_RIGHT", "MOUSECODE_8_UP", "MOUSECODE_8_DOWN",
            "MOUSECODE_8_LEFT", "MOUSECODE_8_RIGHT", "MOUSECODE_1_Z_UP", "MOUSECODE_1_Z_DOWN", "MOUSECODE_2_Z_UP", "MOUSECODE_2_Z_DOWN", "MOUSECODE_3_Z_UP", "MOUSECODE_3_Z_DOWN", "MOUSECODE_4_Z_UP", "MOUSECODE_4_Z_DOWN", "MOUSECODE_5_Z_UP", "MOUSECODE_5_Z_DOWN", "MOUSECODE_6_Z_UP", "MOUSECODE_6_Z_DOWN", "MOUSECODE_7_Z_UP", "MOUSECODE_7_Z_DOWN",
            "MOUSECODE_8_Z_UP", "MOUSECODE_8_Z_DOWN"
        };

        /// <summary>
        /// TRACKBALL_ direction names, four per device for devices 1 to 8, in the order UP, DOWN,
        /// LEFT, RIGHT, giving 32 names. Device n's names start at index 4 × (n − 1), so
        /// TRACKBALL_3_UP is at index 8 and TRACKBALL_3_RIGHT at index 11. These names differ from
        /// the TRACKBALL_X and TRACKBALL_Y input names used by LabelMaps and DefaultInputMaps.
        /// </summary>
        public string[] TrackballCodes = new string[]
        {
            "TRACKBALL_1_UP", "TRACKBALL_1_DOWN", "TRACKBALL_1_LEFT", "TRACKBALL_1_RIGHT", "TRACKBALL_2_UP", "TRACKBALL_2_DOWN", "TRACKBALL_2_LEFT", "TRACKBALL_2_RIGHT", "TRACKBALL_3_UP", "TRACKBALL_3_DOWN", "TRACKBALL_3_LEFT", "TRACKBALL_3_RIGHT", "TRACKBALL_4_UP", "TRACKBALL_4_DOWN", "TRACKBALL_4_LEFT", "TRACKBALL_4_RIGHT", "TRACKBALL_5_UP", "TRACKBALL_5_DOWN",
            "TRACKBALL_5_LEFT", "TRACKBALL_5_RIGHT", "TRACKBALL_6_UP", "TRACKBALL_6_DOWN", "TRACKBALL_6_LEFT", "TRACKBALL_6_RIGHT", "TRACKBALL_7_UP", "TRACKBALL_7_DOWN", "TRACKBALL_7_LEFT", "TRACKBALL_7_RIGHT", "TRACKBALL_8_UP", "TRACKBALL_8_DOWN", "TRACKBALL_8_LEFT", "TRACKBALL_8_RIGHT"
        };

        /// <summary>
        /// Same layout as TrackballCodes but with the SPINNER_ prefix: 32 names, with UP, DOWN,
        /// LEFT and RIGHT for each of devices 1 to 8. Index 4 × (n − 1) + k picks direction k (0 to
        /// 3) of device n, so SPINNER_8_RIGHT is at index 31. No DefaultInputMaps entry uses a
        /// SPINNER_ name, and no LabelMaps type refers to this list.
        /// </summary>
        public string[] SpinnerCodes = new string[]
        {
            "SPINNER_1_UP", "SPINNER_1_DOWN", "SPINNER_1_LEFT", "SPINNER_1_RIGHT", "SPINNER_2_UP", "SPINNER_2_DOWN", "SPINNER_2_LEFT", "SPINNER_2_RIGHT", "SPINNER_3_UP", "SPINNER_3_DOWN", "SPINNER_3_LEFT", "SPINNER_3_RIGHT", "SPINNER_4_UP", "SPINNER_4_DOWN", "SPINNER_4_LEFT", "SPINNER_4_RIGHT", "SPINNER_5_UP", "SPINNER_5_DOWN",
            "SPINNER_5_LEFT", "SPINNER_5_RIGHT", "SPINNER_6_UP", "SPINNER_6_DOWN", "SPINNER_6_LEFT", "SPINNER_6_RIGHT", "SPINNER_7_UP", "SPINNER_7_DOWN", "SPINNER_7_LEFT", "SPINNER_7_RIGHT", "SPINNER_8_UP", "SPINNER_8_DOWN", "SPINNER_8_LEFT", "SPINNER_8_RIGHT"
        };

        /// <summary>
        /// Same four-per-device layout for lightguns 1 to 8, giving 32 names, with LIGHTGUN_2_LEFT
        /// at index 6. These direction names are separate from the LIGHTGUN_X, LIGHTGUN_X_EXT,
        /// LIGHTGUN_Y and LIGHTGUN_Y_EXT input names that LabelMaps lists for the "lightgun" type
        /// and that DefaultInputMaps binds per player.
        /// </summary>
        public string[] LightgunCodes = new string[]
        {
            "LIGHTGUN_1_UP", "LIGHTGUN_1_DOWN", "LIGHTGUN_1_LEFT", "LIGHTGUN_1_RIGHT", "LIGHTGUN_2_UP", "LIGHTGUN_2_DOWN", "LIGHTGUN_2_LEFT", "LIGHTGUN_2_RIGHT", "LIGHTGUN_3_UP", "LIGHTGUN_3_DOWN", "LIGHTGUN_3_LEFT", "LIGHTGUN_3_RIGHT", "LIGHTGUN_4_UP", "LIGHTGUN_4_DOWN", "LIGHTGUN_4_LEFT", "LIGHTGUN_4_RIGHT", "LIGHTGUN_5_UP", "LIGHTGUN_5_DOWN",
            "LIGHTGUN_5_LEFT", "LIGHTGUN_5_RIGHT", "LIGHTGUN_6_UP", "LIGHTGUN_6_DOWN", "LIGHTGUN_6_LEFT", "LIGHTGUN_6_RIGHT", "LIGHTGUN_7_UP", "LIGHTGUN_7_DOWN", "LIGHTGUN_7_LEFT", "LIGHTGUN_7_RIGHT", "LIGHTGUN_8_UP", "LIGHTGUN_8_DOWN", "LIGHTGUN_8_LEFT", "LIGHTGUN_8_RIGHT"
        };

        /// <summary>
        /// 29 MAHJONG_ names: the letters A to Q, then twelve named controls. Putting a player
        /// prefix in front of one gives a DefaultInputMaps name: MAHJONG_KAN becomes
        /// P1_MAHJONG_KAN, which is bound to KEYCODE_LCONTROL by default. Every P2_MAHJONG_ entry
        /// defaults to CODE_NONE. P1_MAHJONG_P is bound to KEYCODE_COLON rather than KEYCODE_P, so
        /// the letter in a name does not always match its default key.
        /// </summary>
        public string[] MahjongCodes = new string[]
        {
            "MAHJONG_A", "MAHJONG_B", "MAHJONG_C", "MAHJONG_D", "MAHJONG_E", "MAHJONG_F", "MAHJONG_G", "MAHJONG_H", "MAHJONG_I", "MAHJONG_J", "MAHJONG_K", "MAHJONG_L", "MAHJONG_M", "MAHJONG_N", "MAHJONG_O", "MAHJONG_P", "MAHJONG_Q", "MAHJONG_KAN", "MAHJONG_PON", "MAHJONG_CHI", "MAHJONG_REACH", "MAHJONG_RON",
            "MAHJONG_BET", "MAHJONG_LAST_CHANCE", "MAHJONG_SCORE", "MAHJONG_DOUBLE_UP", "MAHJONG_FLIP_FLOP", "MAHJONG_BIG", "MAHJONG_SMALL"
        };

        /// <summary>
        /// Fourteen MISC_ names, including one INPUTTYPE entry for each player from 1 to 8. None of
        /// them appears in DefaultInputMaps, LabelMaps or DescriptionMaps, and no member of this
        /// class reads the array.
        /// </summary>
        public string[] MiscCodes = new string[]
        {
            "MISC_GAME_NAME", "MISC_NUM_PLAYERS", "MISC_ALTERNATING", "MISC_MISC_DETAILS", "MISC_P1_INPUTTYPE", "MISC_P2_INPUTTYPE", "MISC_P3_INPUTTYPE", "MISC_P4_INPUTTYPE", "MISC_P5_INPUTTYPE", "MISC_P6_INPUTTYPE", "MISC_P7_INPUTTYPE", "MISC_P8_INPUTTYPE", "MISC_MIRRORED", "MISC_WARNINGS"
        };

        /// <summary>
        /// For each control type (Name, such as "joy8way"), lists the input suffixes that type uses
        /// (Type) and a short label for each (Direction). A type has one row per input: "joy8way"
        /// has four, "doublejoy8way" eight and "pedal" one. Two-way types are split by axis:
        /// "vjoy2way" has only UP and DOWN, and "joy2way" only LEFT and RIGHT. A Type matches a
        /// DefaultInputMaps name once the player prefix is removed, so "PADDLE_EXT" matches
        /// "P2_PADDLE_EXT". The "button" row's label is the literal "??".
        /// </summary>
        public MameManager.LabelMap[] LabelMaps = new MameManager.LabelMap[]
        {
            new MameManager.LabelMap("joy8way", "JOYSTICK_UP", "Up"),  new MameManager.LabelMap("joy8way", "JOYSTICK_DOWN", "Down"),  new MameManager.LabelMap("joy8way", "JOYSTICK_LEFT", "Left"),  new MameManager.LabelMap("joy8way", "JOYSTICK_RIGHT", "Right"),  new MameManager.LabelMap("joy4way", "JOYSTICK_UP", "Up"),  new MameManager.LabelMap("joy4way", "JOYSTICK_DOWN", "Down"),  new MameManager.LabelMap("joy4way", "JOYSTICK_LEFT", "Left"),  new MameManager.LabelMap("joy4way", "JOYSTICK_RIGHT", "Right"),  new MameManager.LabelMap("vjoy2way", "JOYSTICK_UP", "Up"),  new MameManager.LabelMap("vjoy2way", "JOYSTICK_DOWN", "Down"),  new MameManager.LabelMap("joy2way", "JOYSTICK_LEFT", "Left"),  new MameManager.LabelMap("joy2way", "JOYSTICK_RIGHT", "Right"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKLEFT_UP", "Up"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKLEFT_DOWN", "Down"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKLEFT_LEFT", "Left"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKLEFT_RIGHT", "Right"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKRIGHT_UP", "Up"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKRIGHT_DOWN", "Down"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKRIGHT_LEFT", "Left"),  new MameManager.LabelMap("doublejoy8way", "JOYSTICKRIGHT_RIGHT", "Right"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKLEFT_UP", "Up"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKLEFT_DOWN", "Down"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKLEFT_LEFT", "Left"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKLEFT_RIGHT", "Right"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKRIGHT_UP", "Up"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKRIGHT_DOWN", "Down"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKRIGHT_LEFT", "Left"),  new MameManager.LabelMap("doublejoy4way", "JOYSTICKRIGHT_RIGHT", "Right"),  new MameManager.LabelMap("vdoublejoy2way", "JOYSTICKLEFT_UP", "Up"),  new MameManager.LabelMap("vdoublejoy2way", "JOYSTICKLEFT_DOWN", "Down"),  new MameManager.LabelMap("doublejoy2way", "JOYSTICKLEFT_LEFT", "Left"),  new MameManager.LabelMap("doublejoy2way", "JOYSTICKLEFT_RIGHT", "Right"),  new MameManager.LabelMap("vdoublejoy2way", "JOYSTICKRIGHT_UP", "Up"),  new MameManager.LabelMap("vdoublejoy2way", "JOYSTICKRIGHT_DOWN", "Down"),  new MameManager.LabelMap("doublejoy2way", "JOYSTICKRIGHT_LEFT", "Left"),  new MameManager.LabelMap("doublejoy2way", "JOYSTICKRIGHT_RIGHT", "Right"),  new MameManager.LabelMap("pedal", "PEDAL", "On"),  new MameManager.LabelMap("pedal2", "PEDAL2", "On"),  new MameManager.LabelMap("paddle", "PADDLE", "Left"),  new MameManager.LabelMap("paddle", "PADDLE_EXT", "Right"),  new MameManager.LabelMap("vpaddle", "PADDLE_V", "Up"),  new MameManager.LabelMap("vpaddle", "PADDLE_V_EXT", "Down"),  new MameManager.LabelMap("dial", "DIAL", "Left"),  new MameManager.LabelMap("dial", "DIAL_EXT", "Right"),  new MameManager.LabelMap("vdial", "DIAL_V", "Up"),  new MameManager.LabelMap("vdial", "DIAL_V_EXT", "Down"),  new MameManager.LabelMap("trackball", "TRACKBALL_X", "Left"),  new MameManager.LabelMap("trackball", "TRACKBALL_X_EXT", "Right"),  new MameManager.LabelMap("trackball", "TRACKBALL_Y", "Up"),  new MameManager.LabelMap("trackball", "TRACKBALL_Y_EXT", "Down"),  new MameManager.LabelMap("stick", "AD_STICK_X", "Left"),  new MameManager.LabelMap("stick", "AD_STICK_X_EXT", "Right"),  new MameManager.LabelMap("stick", "AD_STICK_Y", "Up"),  new MameManager.LabelMap("stick", "AD_STICK_Y_EXT", "Down"),  new MameManager.LabelMap("stickx", "AD_STICK_X", "Left"),  new MameManager.LabelMap("stickx", "AD_STICK_X_EXT", "Right"),  new MameManager.LabelMap("sticky", "AD_STICK_Y", "Up"),  new MameManager.LabelMap("sticky", "AD_STICK_Y_EXT", "Down"),  new MameManager.LabelMap("stickz", "AD_STICK_Z", "Fast"),  new MameManager.LabelMap("stickz", "AD_STICK_Z_EXT", "Slow"),  new MameManager.LabelMap("lightgun", "LIGHTGUN_X", "Left"),  new MameManager.LabelMap("lightgun", "LIGHTGUN_X_EXT", "Right"),  new MameManager.LabelMap("lightgun", "LIGHTGUN_Y", "Up"),  new MameManager.LabelMap("lightgun", "LIGHTGUN_Y_EXT", "Down"),  new MameManager.LabelMap("button", "BUTTON", "??")
        };

        /// <summary>
        /// Maps a descriptive control name (Name) to a control type key (Type) that matches
        /// LabelMap.Name. Several names share one type: "Spinner", "Up/Down Spinner" and "360
        /// Steering Wheel" all give "dial". A name can also appear more than once with different
        /// types. "8-way Rotory Joystick(Optical)" has rows for both "joy8way" and "dial", so a
        /// first-match search returns only "joy8way", while collecting every match returns both.
        /// "Other" maps to "other", which has no LabelMaps rows, so it resolves to no labels.
        /// </summary>
        public MameManager.DescriptionMap[] DescriptionMaps = new MameManager.DescriptionMap[]
        {
            new MameManager.DescriptionMap("Just Buttons", "button"),  new MameManager.DescriptionMap("2-way Joystick (Horizontal)", "joy2way"),  new MameManager.DescriptionMap("2-way Joystick (Vertical)", "vjoy2way"),  new MameManager.DescriptionMap("4-way Joystick", "joy4way"),  new MameManager.DescriptionMap("Diagonal 4-way Joystick", "joy4way"),  new MameManager.DescriptionMap("8-way Joystick", "joy8way"),  new MameManager.DescriptionMap("Dual 2-way Joysticks (Horizontal)", "doublejoy2way"),  new MameManager.DescriptionMap("Dual 2-way Joysticks (Vertical)", "vdoublejoy2way"),  new MameManager.DescriptionMap("Dual 4-way Joysticks", "doublejoy4way"),  new MameManager.DescriptionMap("Dual 8-way Joysticks", "doublejoy8way"),  new MameManager.DescriptionMap("Dual 2-way Triggersticks (Vertical)", "vdoublejoy2way"),  new MameManager.DescriptionMap("Dual 4-way Triggersticks", "doublejoy4way"),  new MameManager.DescriptionMap("Dual 8-way Triggersticks", "doublejoy8way"),  new MameManager.DescriptionMap("8-way Triggerstick", "joy8way"),  new MameManager.DescriptionMap("8-way Rotory Joystick(Optical)", "joy8way"),  new MameManager.DescriptionMap("8-way Rotory Joystick(Optical)", "dial"),  new MameManager.DescriptionMap("8-way Rotory Joystick(Mechanical)", "joy8way"),  new MameManager.DescriptionMap("8-way Rotory Joystick(Mechanical)", "dial"),  new MameManager.DescriptionMap("49-way Joystick", "stick"),  new MameManager.DescriptionMap("Trackball", "trackball"),  new MameManager.DescriptionMap("Spinner", "dial"),  new MameManager.DescriptionMap("Up/Down Spinner", "dial"),  new MameManager.DescriptionMap("Roller(Horizontal)", "dial"),  new MameManager.DescriptionMap("Roller(Vertical)", "vdial"),  new MameManager.DescriptionMap("360 Steering Wheel", "dial"),  new MameManager.DescriptionMap("270 Steering Wheel", "paddle"),  new MameManager.DescriptionMap("Analog Stick", "stick"),  new MameManager.DescriptionMap("Flightstick (Analog)", "stick"),  new MameManager.DescriptionMap("Lightgun", "lightgun"),  new MameManager.DescriptionMap("Analog Gun", "lightgun"),  new MameManager.DescriptionMap("Throttle (Paddle)", "paddle"),  new MameManager.DescriptionMap("Throttle (Stick)", "stickz"),  new MameManager.DescriptionMap("Pedal (Microswitch)", "button"),  new MameManager.DescriptionMap("Pedal (Analog)", "pedal"),  new MameManager.DescriptionMap("Pedal2 (Analog)", "pedal2"),  new MameManager.DescriptionMap("High-Low Shifter", "button"),  new MameManager.DescriptionMap("4 Gear Shifter", "button"),  new MameManager.DescriptionMap("Paddle (Horizontal)", "paddle"),  new MameManager.DescriptionMap("Paddle (Vertical)", "vpaddle"),  new MameManager.DescriptionMap("Paddle (Microswitch)", "button"),  new MameManager.DescriptionMap("Trivia Buttons", "button"),  new MameManager.DescriptionMap("Misc Buttons", "button"),  new MameManager.DescriptionMap("Directional Buttons(4-way)", "joy4way"),  new MameManager.DescriptionMap("Directional Buttons(2-way left/right)", "joy2way"),  new MameManager.DescriptionMap("Directional Buttons(2-way up/down)", "vjoy2way"),  new MameManager.DescriptionMap("Batter Control", "stick"),  new MameManager.DescriptionMap("Football Kicker", "stick"),  new MameManager.DescriptionMap("Baseball Pitcher", "stick"),  new MameManager.DescriptionMap("Yoke", "stick"),  new MameManager.DescriptionMap("Handlebar", "stickx"),  new MameManager.DescriptionMap("Throttle (Handlebar)", "sticky"),  new MameManager.DescriptionMap("Hand Brake (Handlebar)", "stickz"),  new MameManager.DescriptionMap("Other", "other")
        };

        /// <summary>
        /// Default bindings for each input name; GenerateDefaultInputMap copies them into
        /// DefaultInputHash. Each Sequence element is a code name, "CODE_NONE" for no binding, or a
        /// name with a leading "!". A few entries hold two names in one comma-joined string, such
        /// as "KEYCODE_F3, KEYCODE_LSHIFT" for UI_RESET_MACHINE, and nothing in this class splits
        /// or parses them. Codes repeat across inputs: KEYCODE_LCONTROL is bound to P1_BUTTON1,
        /// P1_MAHJONG_KAN and P1_PEDAL. Names must be unique, because Hashtable.Add throws on a
        /// repeated key.
        /// </summary>
        public MameManager.DefaultInputMap[] DefaultInputMaps = new MameManager.DefaultInputMap[]
        {
            new MameManager.DefaultInputMap("P1_JOYSTICK_UP", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICK_DOWN", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICK_LEFT", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),
            new MameManager.DefaultInputMap("P1_JOYSTICK_RIGHT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICKRIGHT_UP", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_1_BUTTON2"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICKRIGHT_DOWN", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_1_BUTTON3"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICKRIGHT_LEFT", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_1_BUTTON1"
        }),
            new MameManager.DefaultInputMap("P1_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_1_BUTTON4"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICKLEFT_UP", new string[]
        {
            "KEYCODE_E",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICKLEFT_DOWN", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("P1_JOYSTICKLEFT_LEFT", new string[]
        {
            "KEYCODE_S",
            "JOYCODE_1_LEFT"
        }),
            new MameManager.DefaultInputMap("P1_JOYSTICKLEFT_RIGHT", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("P1_BUTTON1", new string[]
        {
            "KEYCODE_LCONTROL",
            "JOYCODE_1_BUTTON1",
            "MOUSECODE_1_BUTTON1"
        }),             new MameManager.DefaultInputMap("P1_BUTTON2", new string[]
        {
            "KEYCODE_LALT",
            "JOYCODE_1_BUTTON2",
            "MOUSECODE_1_BUTTON3"
        }),             new MameManager.DefaultInputMap("P1_BUTTON3", new string[]
        {
            "KEYCODE_SPACE",
            "JOYCODE_1_BUTTON3",
            "MOUSECODE_1_BUTTON2"
        }),             new MameManager.DefaultInputMap("P1_BUTTON4", new string[]
        {
            "KEYCODE_LSHIFT",
            "JOYCODE_1_BUTTON4"
        }),             new MameManager.DefaultInputMap("P1_BUTTON5", new string[]
        {
            "KEYCODE_Z",
            "JOYCODE_1_BUTTON5"
        }),             new MameManager.DefaultInputMap("P1_BUTTON6", new string[]
        {
            "KEYCODE_X",
            "JOYCODE_1_BUTTON6"
        }),             new MameManager.DefaultInputMap("P1_BUTTON7", new string[]
        {
            "KEYCODE_C",
            "JOYCODE_1_BUTTON7"
        }),             new MameManager.DefaultInputMap("P1_BUTTON8", new string[]
        {
            "KEYCODE_V",
            "JOYCODE_1_BUTTON8"
        }),             new MameManager.DefaultInputMap("P1_BUTTON9", new string[]
        {
            "KEYCODE_B",
            "JOYCODE_1_BUTTON9"
        }),
            new MameManager.DefaultInputMap("P1_BUTTON10", new string[]
        {
            "KEYCODE_N",
            "JOYCODE_1_BUTTON10"
        }),             new MameManager.DefaultInputMap("P1_START", new string[]
        {
            "KEYCODE_1",
            "JOYCODE_1_START"
        }),             new MameManager.DefaultInputMap("P1_SELECT", new string[]
        {
            "KEYCODE_5",
            "JOYCODE_1_SELECT"
        }),
            new MameManager.DefaultInputMap("P1_MAHJONG_A", new string[]
        {
            "KEYCODE_A"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_B", new string[]
        {
            "KEYCODE_B"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_C", new string[]
        {
            "KEYCODE_C"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_D", new string[]
        {
            "KEYCODE_D"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_E", new string[]
        {
            "KEYCODE_E"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_F", new string[]
        {
            "KEYCODE_F"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_G", new string[]
        {
            "KEYCODE_G"
        }),
            new MameManager.DefaultInputMap("P1_MAHJONG_H", new string[]
        {
            "KEYCODE_H"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_I", new string[]
        {
            "KEYCODE_I"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_J", new string[]
        {
            "KEYCODE_J"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_K", new string[]
        {
            "KEYCODE_K"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_L", new string[]
        {
            "KEYCODE_L"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_M", new string[]
        {
            "KEYCODE_M"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_N", new string[]
        {
            "KEYCODE_N"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_O", new string[]
        {
            "KEYCODE_O"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_P", new string[]
        {
            "KEYCODE_COLON"
        }),
            new MameManager.DefaultInputMap("P1_MAHJONG_Q", new string[]
        {
            "KEYCODE_Q"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_KAN", new string[]
        {
            "KEYCODE_LCONTROL"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_PON", new string[]
        {
            "KEYCODE_LALT"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_CHI", new string[]
        {
            "KEYCODE_SPACE"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_REACH", new string[]
        {
            "KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_RON", new string[]
        {
            "KEYCODE_Z"
        }),
            new MameManager.DefaultInputMap("P1_MAHJONG_BET", new string[]
        {
            "KEYCODE_2"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_LAST_CHANCE", new string[]
        {
            "KEYCODE_RALT"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_SCORE", new string[]
        {
            "KEYCODE_RCONTROL"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_DOUBLE_UP", new string[]
        {
            "KEYCODE_RSHIFT"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_FLIP_FLOP", new string[]
        {
            "KEYCODE_Y"
        }),             new MameManager.DefaultInputMap("P1_MAHJONG_BIG", new string[]
        {
            "KEYCODE_ENTER"
        }),
            new MameManager.DefaultInputMap("P1_MAHJONG_SMALL", new string[]
        {
            "KEYCODE_BACKSPACE"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICK_UP", new string[]
        {
            "KEYCODE_R",
            "JOYCODE_2_UP"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICK_DOWN", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_2_DOWN"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICK_LEFT", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_2_LEFT"
        }),
            new MameManager.DefaultInputMap("P2_JOYSTICK_RIGHT", new string[]
        {
            "KEYCODE_G",
            "JOYCODE_2_RIGHT"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICKRIGHT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICKRIGHT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICKRIGHT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICKLEFT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICKLEFT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_JOYSTICKLEFT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_JOYSTICKLEFT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_BUTTON1", new string[]
        {
            "KEYCODE_A",
            "JOYCODE_2_BUTTON1"
        }),             new MameManager.DefaultInputMap("P2_BUTTON2", new string[]
        {
            "KEYCODE_S",
            "JOYCODE_2_BUTTON2"
        }),             new MameManager.DefaultInputMap("P2_BUTTON3", new string[]
        {
            "KEYCODE_Q",
            "JOYCODE_2_BUTTON3"
        }),             new MameManager.DefaultInputMap("P2_BUTTON4", new string[]
        {
            "KEYCODE_W",
            "JOYCODE_2_BUTTON4"
        }),             new MameManager.DefaultInputMap("P2_BUTTON5", new string[]
        {
            "JOYCODE_2_BUTTON5"
        }),
            new MameManager.DefaultInputMap("P2_BUTTON6", new string[]
        {
            "JOYCODE_2_BUTTON6"
        }),             new MameManager.DefaultInputMap("P2_BUTTON7", new string[]
        {
            "JOYCODE_2_BUTTON7"
        }),             new MameManager.DefaultInputMap("P2_BUTTON8", new string[]
        {
            "JOYCODE_2_BUTTON8"
        }),             new MameManager.DefaultInputMap("P2_BUTTON9", new string[]
        {
            "JOYCODE_2_BUTTON9"
        }),             new MameManager.DefaultInputMap("P2_BUTTON10", new string[]
        {
            "JOYCODE_2_BUTTON10"
        }),             new MameManager.DefaultInputMap("P2_START", new string[]
        {
            "KEYCODE_2",
            "JOYCODE_2_START"
        }),
            new MameManager.DefaultInputMap("P2_SELECT", new string[]
        {
            "KEYCODE_6",
            "JOYCODE_2_SELECT"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_A", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_B", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_C", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_D", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_MAHJONG_E", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_F", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_G", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_MAHJONG_H", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_I", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_J", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_K", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_L", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_MAHJONG_M", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_N", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_O", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_MAHJONG_P", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_Q", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_KAN", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_MAHJONG_PON", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_CHI", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_REACH", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_RON", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_BET", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_MAHJONG_LAST_CHANCE", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_SCORE", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_DOUBLE_UP", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P2_MAHJONG_FLIP_FLOP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_BIG", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P2_MAHJONG_SMALL", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P3_JOYSTICK_UP", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_3_UP"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICK_DOWN", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_3_DOWN"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICK_LEFT", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_3_LEFT"
        }),
            new MameManager.DefaultInputMap("P3_JOYSTICK_RIGHT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_3_RIGHT"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICKRIGHT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICKRIGHT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICKRIGHT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P3_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICKLEFT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICKLEFT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P3_JOYSTICKLEFT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P3_JOYSTICKLEFT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P3_BUTTON1", new string[]
        {
            "KEYCODE_RCONTROL",
            "JOYCODE_3_BUTTON1"
        }),             new MameManager.DefaultInputMap("P3_BUTTON2", new string[]
        {
            "KEYCODE_RSHIFT",
            "JOYCODE_3_BUTTON2"
        }),             new MameManager.DefaultInputMap("P3_BUTTON3", new string[]
        {
            "KEYCODE_ENTER",
            "JOYCODE_3_BUTTON3"
        }),
            new MameManager.DefaultInputMap("P3_BUTTON4", new string[]
        {
            "JOYCODE_3_BUTTON4"
        }),             new MameManager.DefaultInputMap("P3_BUTTON5", new string[]
        {
            "JOYCODE_3_BUTTON5"
        }),             new MameManager.DefaultInputMap("P3_BUTTON6", new string[]
        {
            "JOYCODE_3_BUTTON6"
        }),             new MameManager.DefaultInputMap("P3_BUTTON7", new string[]
        {
            "JOYCODE_3_BUTTON7"
        }),             new MameManager.DefaultInputMap("P3_BUTTON8", new string[]
        {
            "JOYCODE_3_BUTTON8"
        }),
            new MameManager.DefaultInputMap("P3_BUTTON9", new string[]
        {
            "JOYCODE_3_BUTTON9"
        }),             new MameManager.DefaultInputMap("P3_BUTTON10", new string[]
        {
            "JOYCODE_3_BUTTON10"
        }),             new MameManager.DefaultInputMap("P3_START", new string[]
        {
            "KEYCODE_3",
            "JOYCODE_3_START"
        }),             new MameManager.DefaultInputMap("P3_SELECT", new string[]
        {
            "KEYCODE_7",
            "JOYCODE_3_SELECT"
        }),
            new MameManager.DefaultInputMap("P4_JOYSTICK_UP", new string[]
        {
            "KEYCODE_8_PAD",
            "JOYCODE_4_UP"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICK_DOWN", new string[]
        {
            "KEYCODE_2_PAD",
            "JOYCODE_4_DOWN"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICK_LEFT", new string[]
        {
            "KEYCODE_4_PAD",
            "JOYCODE_4_LEFT"
        }),
            new MameManager.DefaultInputMap("P4_JOYSTICK_RIGHT", new string[]
        {
            "KEYCODE_6_PAD",
            "JOYCODE_4_RIGHT"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICKRIGHT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICKRIGHT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICKRIGHT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P4_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICKLEFT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICKLEFT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P4_JOYSTICKLEFT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P4_JOYSTICKLEFT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P4_BUTTON1", new string[]
        {
            "KEYCODE_0_PAD",
            "JOYCODE_4_BUTTON1"
        }),             new MameManager.DefaultInputMap("P4_BUTTON2", new string[]
        {
            "KEYCODE_DEL_PAD",
            "JOYCODE_4_BUTTON2"
        }),             new MameManager.DefaultInputMap("P4_BUTTON3", new string[]
        {
            "KEYCODE_ENTER_PAD",
            "JOYCODE_4_BUTTON3"
        }),
            new MameManager.DefaultInputMap("P4_BUTTON4", new string[]
        {
            "JOYCODE_4_BUTTON4"
        }),             new MameManager.DefaultInputMap("P4_BUTTON5", new string[]
        {
            "JOYCODE_4_BUTTON5"
        }),             new MameManager.DefaultInputMap("P4_BUTTON6", new string[]
        {
            "JOYCODE_4_BUTTON6"
        }),             new MameManager.DefaultInputMap("P4_BUTTON7", new string[]
        {
            "JOYCODE_4_BUTTON7"
        }),             new MameManager.DefaultInputMap("P4_BUTTON8", new string[]
        {
            "JOYCODE_4_BUTTON8"
        }),
            new MameManager.DefaultInputMap("P4_BUTTON9", new string[]
        {
            "JOYCODE_4_BUTTON9"
        }),             new MameManager.DefaultInputMap("P4_BUTTON10", new string[]
        {
            "JOYCODE_4_BUTTON10"
        }),             new MameManager.DefaultInputMap("P4_START", new string[]
        {
            "KEYCODE_4",
            "JOYCODE_4_START"
        }),             new MameManager.DefaultInputMap("P4_SELECT", new string[]
        {
            "KEYCODE_8",
            "JOYCODE_4_SELECT"
        }),
            new MameManager.DefaultInputMap("P5_JOYSTICK_UP", new string[]
        {
            "JOYCODE_5_UP"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICK_DOWN", new string[]
        {
            "JOYCODE_5_DOWN"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICK_LEFT", new string[]
        {
            "JOYCODE_5_LEFT"
        }),
            new MameManager.DefaultInputMap("P5_JOYSTICK_RIGHT", new string[]
        {
            "JOYCODE_5_RIGHT"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICKRIGHT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICKRIGHT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICKRIGHT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P5_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICKLEFT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICKLEFT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P5_JOYSTICKLEFT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P5_JOYSTICKLEFT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P5_BUTTON1", new string[]
        {
            "JOYCODE_5_BUTTON1"
        }),             new MameManager.DefaultInputMap("P5_BUTTON2", new string[]
        {
            "JOYCODE_5_BUTTON2"
        }),             new MameManager.DefaultInputMap("P5_BUTTON3", new string[]
        {
            "JOYCODE_5_BUTTON3"
        }),
            new MameManager.DefaultInputMap("P5_BUTTON4", new string[]
        {
            "JOYCODE_5_BUTTON4"
        }),             new MameManager.DefaultInputMap("P5_BUTTON5", new string[]
        {
            "JOYCODE_5_BUTTON5"
        }),             new MameManager.DefaultInputMap("P5_BUTTON6", new string[]
        {
            "JOYCODE_5_BUTTON6"
        }),             new MameManager.DefaultInputMap("P5_BUTTON7", new string[]
        {
            "JOYCODE_5_BUTTON7"
        }),             new MameManager.DefaultInputMap("P5_BUTTON8", new string[]
        {
            "JOYCODE_5_BUTTON8"
        }),
            new MameManager.DefaultInputMap("P5_BUTTON9", new string[]
        {
            "JOYCODE_5_BUTTON9"
        }),             new MameManager.DefaultInputMap("P5_BUTTON10", new string[]
        {
            "JOYCODE_5_BUTTON10"
        }),             new MameManager.DefaultInputMap("P5_START", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P5_SELECT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P6_JOYSTICK_UP", new string[]
        {
            "JOYCODE_6_UP"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICK_DOWN", new string[]
        {
            "JOYCODE_6_DOWN"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICK_LEFT", new string[]
        {
            "JOYCODE_6_LEFT"
        }),
            new MameManager.DefaultInputMap("P6_JOYSTICK_RIGHT", new string[]
        {
            "JOYCODE_6_RIGHT"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICKRIGHT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICKRIGHT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICKRIGHT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P6_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICKLEFT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICKLEFT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P6_JOYSTICKLEFT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P6_JOYSTICKLEFT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P6_BUTTON1", new string[]
        {
            "JOYCODE_6_BUTTON1"
        }),             new MameManager.DefaultInputMap("P6_BUTTON2", new string[]
        {
            "JOYCODE_6_BUTTON2"
        }),             new MameManager.DefaultInputMap("P6_BUTTON3", new string[]
        {
            "JOYCODE_6_BUTTON3"
        }),
            new MameManager.DefaultInputMap("P6_BUTTON4", new string[]
        {
            "JOYCODE_6_BUTTON4"
        }),             new MameManager.DefaultInputMap("P6_BUTTON5", new string[]
        {
            "JOYCODE_6_BUTTON5"
        }),             new MameManager.DefaultInputMap("P6_BUTTON6", new string[]
        {
            "JOYCODE_6_BUTTON6"
        }),             new MameManager.DefaultInputMap("P6_BUTTON7", new string[]
        {
            "JOYCODE_6_BUTTON7"
        }),             new MameManager.DefaultInputMap("P6_BUTTON8", new string[]
        {
            "JOYCODE_6_BUTTON8"
        }),
            new MameManager.DefaultInputMap("P6_BUTTON9", new string[]
        {
            "JOYCODE_6_BUTTON9"
        }),             new MameManager.DefaultInputMap("P6_BUTTON10", new string[]
        {
            "JOYCODE_6_BUTTON10"
        }),             new MameManager.DefaultInputMap("P6_START", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P6_SELECT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P7_JOYSTICK_UP", new string[]
        {
            "JOYCODE_7_UP"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICK_DOWN", new string[]
        {
            "JOYCODE_7_DOWN"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICK_LEFT", new string[]
        {
            "JOYCODE_7_LEFT"
        }),
            new MameManager.DefaultInputMap("P7_JOYSTICK_RIGHT", new string[]
        {
            "JOYCODE_7_RIGHT"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICKRIGHT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICKRIGHT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICKRIGHT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P7_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICKLEFT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICKLEFT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P7_JOYSTICKLEFT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P7_JOYSTICKLEFT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P7_BUTTON1", new string[]
        {
            "JOYCODE_7_BUTTON1"
        }),             new MameManager.DefaultInputMap("P7_BUTTON2", new string[]
        {
            "JOYCODE_7_BUTTON2"
        }),             new MameManager.DefaultInputMap("P7_BUTTON3", new string[]
        {
            "JOYCODE_7_BUTTON3"
        }),
            new MameManager.DefaultInputMap("P7_BUTTON4", new string[]
        {
            "JOYCODE_7_BUTTON4"
        }),             new MameManager.DefaultInputMap("P7_BUTTON5", new string[]
        {
            "JOYCODE_7_BUTTON5"
        }),             new MameManager.DefaultInputMap("P7_BUTTON6", new string[]
        {
            "JOYCODE_7_BUTTON6"
        }),             new MameManager.DefaultInputMap("P7_BUTTON7", new string[]
        {
            "JOYCODE_7_BUTTON7"
        }),             new MameManager.DefaultInputMap("P7_BUTTON8", new string[]
        {
            "JOYCODE_7_BUTTON8"
        }),
            new MameManager.DefaultInputMap("P7_BUTTON9", new string[]
        {
            "JOYCODE_7_BUTTON9"
        }),             new MameManager.DefaultInputMap("P7_BUTTON10", new string[]
        {
            "JOYCODE_7_BUTTON10"
        }),             new MameManager.DefaultInputMap("P7_START", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P7_SELECT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P8_JOYSTICK_UP", new string[]
        {
            "JOYCODE_8_UP"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICK_DOWN", new string[]
        {
            "JOYCODE_8_DOWN"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICK_LEFT", new string[]
        {
            "JOYCODE_8_LEFT"
        }),
            new MameManager.DefaultInputMap("P8_JOYSTICK_RIGHT", new string[]
        {
            "JOYCODE_8_RIGHT"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICKRIGHT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICKRIGHT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICKRIGHT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P8_JOYSTICKRIGHT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICKLEFT_UP", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICKLEFT_DOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P8_JOYSTICKLEFT_LEFT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("P8_JOYSTICKLEFT_RIGHT", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P8_BUTTON1", new string[]
        {
            "JOYCODE_8_BUTTON1"
        }),             new MameManager.DefaultInputMap("P8_BUTTON2", new string[]
        {
            "JOYCODE_8_BUTTON2"
        }),             new MameManager.DefaultInputMap("P8_BUTTON3", new string[]
        {
            "JOYCODE_8_BUTTON3"
        }),
            new MameManager.DefaultInputMap("P8_BUTTON4", new string[]
        {
            "JOYCODE_8_BUTTON4"
        }),             new MameManager.DefaultInputMap("P8_BUTTON5", new string[]
        {
            "JOYCODE_8_BUTTON5"
        }),             new MameManager.DefaultInputMap("P8_BUTTON6", new string[]
        {
            "JOYCODE_8_BUTTON6"
        }),             new MameManager.DefaultInputMap("P8_BUTTON7", new string[]
        {
            "JOYCODE_8_BUTTON7"
        }),             new MameManager.DefaultInputMap("P8_BUTTON8", new string[]
        {
            "JOYCODE_8_BUTTON8"
        }),
            new MameManager.DefaultInputMap("P8_BUTTON9", new string[]
        {
            "JOYCODE_8_BUTTON9"
        }),             new MameManager.DefaultInputMap("P8_BUTTON10", new string[]
        {
            "JOYCODE_8_BUTTON10"
        }),             new MameManager.DefaultInputMap("P8_START", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("P8_SELECT", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("START1", new string[]
        {
            "KEYCODE_1",
            "JOYCODE_1_START"
        }),             new MameManager.DefaultInputMap("START2", new string[]
        {
            "KEYCODE_2",
            "JOYCODE_2_START"
        }),             new MameManager.DefaultInputMap("START3", new string[]
        {
            "KEYCODE_3",
            "JOYCODE_3_START"
        }),
            new MameManager.DefaultInputMap("START4", new string[]
        {
            "KEYCODE_4",
            "JOYCODE_4_START"
        }),             new MameManager.DefaultInputMap("START5", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("START6", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("START7", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("START8", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("COIN1", new string[]
        {
            "KEYCODE_5",
            "JOYCODE_1_SELECT"
        }),             new MameManager.DefaultInputMap("COIN2", new string[]
        {
            "KEYCODE_6",
            "JOYCODE_2_SELECT"
        }),             new MameManager.DefaultInputMap("COIN3", new string[]
        {
            "KEYCODE_7",
            "JOYCODE_3_SELECT"
        }),             new MameManager.DefaultInputMap("COIN4", new string[]
        {
            "KEYCODE_8",
            "JOYCODE_4_SELECT"
        }),             new MameManager.DefaultInputMap("COIN5", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("COIN6", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("COIN7", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("COIN8", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("BILL1", new string[]
        {
            "KEYCODE_BACKSPACE"
        }),             new MameManager.DefaultInputMap("SERVICE1", new string[]
        {
            "KEYCODE_9"
        }),             new MameManager.DefaultInputMap("SERVICE2", new string[]
        {
            "KEYCODE_0"
        }),
            new MameManager.DefaultInputMap("SERVICE3", new string[]
        {
            "KEYCODE_MINUS"
        }),
            new MameManager.DefaultInputMap("SERVICE4", new string[]
        {
            "KEYCODE_EQUALS"
        }),             new MameManager.DefaultInputMap("SERVICE", new string[]
        {
            "KEYCODE_F2"
        }),             new MameManager.DefaultInputMap("TILT", new string[]
        {
            "KEYCODE_T"
        }),             new MameManager.DefaultInputMap("INTERLOCK", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("VOLUME_DOWN", new string[]
        {
            "KEYCODE_MINUS"
        }),             new MameManager.DefaultInputMap("VOLUME_UP", new string[]
        {
            "KEYCODE_EQUALS"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_PEDAL", new string[]
        {
            "JOYCODE_1_ANALOG_PEDAL1",
            "JOYCODE_1_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P1_PEDAL", new string[]
        {
            "KEYCODE_LCONTROL",
            "JOYCODE_1_BUTTON1"
        }),
            new MameManager.DefaultInputMap("ANALOG_P2_PEDAL", new string[]
        {
            "JOYCODE_2_ANALOG_PEDAL1",
            "JOYCODE_2_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P2_PEDAL", new string[]
        {
            "KEYCODE_A",
            "JOYCODE_2_BUTTON1"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_PEDAL", new string[]
        {
            "JOYCODE_3_ANALOG_PEDAL1",
            "JOYCODE_3_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P3_PEDAL", new string[]
        {
            "KEYCODE_RCONTROL",
            "JOYCODE_3_BUTTON1"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_PEDAL", new string[]
        {
            "JOYCODE_4_ANALOG_PEDAL1",
            "JOYCODE_4_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P4_PEDAL", new string[]
        {
            "KEYCODE_0_PAD",
            "JOYCODE_4_BUTTON1"
        }),
            new MameManager.DefaultInputMap("ANALOG_P5_PEDAL", new string[]
        {
            "JOYCODE_5_ANALOG_PEDAL1",
            "JOYCODE_5_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P5_PEDAL", new string[]
        {
            "JOYCODE_5_BUTTON1"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_PEDAL", new string[]
        {
            "JOYCODE_6_ANALOG_PEDAL1",
            "JOYCODE_6_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P6_PEDAL", new string[]
        {
            "JOYCODE_6_BUTTON1"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_PEDAL", new string[]
        {
            "JOYCODE_7_ANALOG_PEDAL1",
            "JOYCODE_7_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P7_PEDAL", new string[]
        {
            "JOYCODE_7_BUTTON1"
        }),
            new MameManager.DefaultInputMap("ANALOG_P8_PEDAL", new string[]
        {
            "JOYCODE_8_ANALOG_PEDAL1",
            "JOYCODE_8_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P8_PEDAL", new string[]
        {
            "JOYCODE_8_BUTTON1"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_PEDAL2", new string[]
        {
            "JOYCODE_1_ANALOG_PEDAL2"
        }),             new MameManager.DefaultInputMap("P1_PEDAL2", new string[]
        {
            "KEYCODE_LALT",
            "JOYCODE_1_BUTTON2"
        }),
            new MameManager.DefaultInputMap("ANALOG_P2_PEDAL2", new string[]
        {
            "JOYCODE_2_ANALOG_PEDAL2"
        }),             new MameManager.DefaultInputMap("P2_PEDAL2", new string[]
        {
            "KEYCODE_S",
            "JOYCODE_2_BUTTON2"
        }),
            new MameManager.DefaultInputMap("ANALOG_P3_PEDAL2", new string[]
        {
            "JOYCODE_3_ANALOG_PEDAL2"
        }),             new MameManager.DefaultInputMap("P3_PEDAL2", new string[]
        {
            "KEYCODE_RSHIFT",
            "JOYCODE_3_BUTTON2"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_PEDAL2", new string[]
        {
            "JOYCODE_4_ANALOG_PEDAL2"
        }),
            new MameManager.DefaultInputMap("P4_PEDAL2", new string[]
        {
            "KEYCODE_DEL_PAD",
            "JOYCODE_4_BUTTON2"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_PEDAL2", new string[]
        {
            "JOYCODE_5_ANALOG_PEDAL2"
        }),             new MameManager.DefaultInputMap("P5_PEDAL2", new string[]
        {
            "JOYCODE_5_BUTTON2"
        }),
            new MameManager.DefaultInputMap("ANALOG_P6_PEDAL2", new string[]
        {
            "JOYCODE_6_ANALOG_PEDAL2"
        }),             new MameManager.DefaultInputMap("P6_PEDAL2", new string[]
        {
            "JOYCODE_6_BUTTON2"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_PEDAL2", new string[]
        {
            "JOYCODE_7_ANALOG_PEDAL2"
        }),
            new MameManager.DefaultInputMap("P7_PEDAL2", new string[]
        {
            "JOYCODE_7_BUTTON2"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_PEDAL2", new string[]
        {
            "JOYCODE_8_ANALOG_PEDAL2"
        }),             new MameManager.DefaultInputMap("P8_PEDAL2", new string[]
        {
            "JOYCODE_8_BUTTON2"
        }),
            new MameManager.DefaultInputMap("ANALOG_P1_PEDAL3", new string[]
        {
            "JOYCODE_1_ANALOG_PEDAL3"
        }),             new MameManager.DefaultInputMap("P1_PEDAL3", new string[]
        {
            "KEYCODE_SPACE",
            "JOYCODE_1_BUTTON3"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_PEDAL3", new string[]
        {
            "JOYCODE_2_ANALOG_PEDAL3"
        }),
            new MameManager.DefaultInputMap("P2_PEDAL3", new string[]
        {
            "KEYCODE_Q",
            "JOYCODE_2_BUTTON3"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_PEDAL3", new string[]
        {
            "JOYCODE_3_ANALOG_PEDAL3"
        }),             new MameManager.DefaultInputMap("P3_PEDAL3", new string[]
        {
            "KEYCODE_ENTER",
            "JOYCODE_3_BUTTON3"
        }),
            new MameManager.DefaultInputMap("ANALOG_P4_PEDAL3", new string[]
        {
            "JOYCODE_4_ANALOG_PEDAL3"
        }),             new MameManager.DefaultInputMap("P4_PEDAL3", new string[]
        {
            "KEYCODE_ENTER_PAD",
            "JOYCODE_4_BUTTON3"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_PEDAL3", new string[]
        {
            "JOYCODE_5_ANALOG_PEDAL3"
        }),
            new MameManager.DefaultInputMap("P5_PEDAL3", new string[]
        {
            "JOYCODE_5_BUTTON3"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_PEDAL3", new string[]
        {
            "JOYCODE_6_ANALOG_PEDAL3"
        }),             new MameManager.DefaultInputMap("P6_PEDAL3", new string[]
        {
            "JOYCODE_6_BUTTON3"
        }),
            new MameManager.DefaultInputMap("ANALOG_P7_PEDAL3", new string[]
        {
            "JOYCODE_7_ANALOG_PEDAL3"
        }),             new MameManager.DefaultInputMap("P7_PEDAL3", new string[]
        {
            "JOYCODE_7_BUTTON3"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_PEDAL3", new string[]
        {
            "JOYCODE_8_ANALOG_PEDAL3"
        }),
            new MameManager.DefaultInputMap("P8_PEDAL3", new string[]
        {
            "JOYCODE_8_BUTTON3"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_PADDLE", new string[]
        {
            "MOUSECODE_1_ANALOG_X",
            "JOYCODE_1_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P1_PADDLE", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),             new MameManager.DefaultInputMap("P1_PADDLE_EXT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_PADDLE", new string[]
        {
            "MOUSECODE_2_ANALOG_X",
            "JOYCODE_2_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P2_PADDLE", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_2_LEFT"
        }),             new MameManager.DefaultInputMap("P2_PADDLE_EXT", new string[]
        {
            "KEYCODE_G",
            "JOYCODE_2_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_PADDLE", new string[]
        {
            "MOUSECODE_3_ANALOG_X",
            "JOYCODE_3_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P3_PADDLE", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_3_LEFT"
        }),             new MameManager.DefaultInputMap("P3_PADDLE_EXT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_3_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_PADDLE", new string[]
        {
            "MOUSECODE_4_ANALOG_X",
            "JOYCODE_4_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P4_PADDLE", new string[]
        {
            "JOYCODE_4_LEFT"
        }),             new MameManager.DefaultInputMap("P4_PADDLE_EXT", new string[]
        {
            "JOYCODE_4_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_PADDLE", new string[]
        {
            "MOUSECODE_5_ANALOG_X",
            "JOYCODE_5_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P5_PADDLE", new string[]
        {
            "JOYCODE_5_LEFT"
        }),             new MameManager.DefaultInputMap("P5_PADDLE_EXT", new string[]
        {
            "JOYCODE_5_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_PADDLE", new string[]
        {
            "MOUSECODE_6_ANALOG_X",
            "JOYCODE_6_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P6_PADDLE", new string[]
        {
            "JOYCODE_6_LEFT"
        }),             new MameManager.DefaultInputMap("P6_PADDLE_EXT", new string[]
        {
            "JOYCODE_6_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_PADDLE", new string[]
        {
            "MOUSECODE_7_ANALOG_X",
            "JOYCODE_7_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P7_PADDLE", new string[]
        {
            "JOYCODE_7_LEFT"
        }),             new MameManager.DefaultInputMap("P7_PADDLE_EXT", new string[]
        {
            "JOYCODE_7_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_PADDLE", new string[]
        {
            "MOUSECODE_8_ANALOG_X",
            "JOYCODE_8_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P8_PADDLE", new string[]
        {
            "JOYCODE_8_LEFT"
        }),             new MameManager.DefaultInputMap("P8_PADDLE_EXT", new string[]
        {
            "JOYCODE_8_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_PADDLE_V", new string[]
        {
            "MOUSECODE_1_ANALOG_Y",
            "JOYCODE_1_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P1_PADDLE_V", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("P1_PADDLE_V_EXT", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_PADDLE_V", new string[]
        {
            "MOUSECODE_2_ANALOG_Y",
            "JOYCODE_2_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P2_PADDLE_V", new string[]
        {
            "KEYCODE_R",
            "JOYCODE_2_UP"
        }),             new MameManager.DefaultInputMap("P2_PADDLE_V_EXT", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_2_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_PADDLE_V", new string[]
        {
            "MOUSECODE_3_ANALOG_Y",
            "JOYCODE_3_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P3_PADDLE_V", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_3_UP"
        }),             new MameManager.DefaultInputMap("P3_PADDLE_V_EXT", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_3_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_PADDLE_V", new string[]
        {
            "MOUSECODE_4_ANALOG_Y",
            "JOYCODE_4_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P4_PADDLE_V", new string[]
        {
            "JOYCODE_4_UP"
        }),             new MameManager.DefaultInputMap("P4_PADDLE_V_EXT", new string[]
        {
            "JOYCODE_4_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_PADDLE_V", new string[]
        {
            "MOUSECODE_5_ANALOG_Y",
            "JOYCODE_5_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P5_PADDLE_V", new string[]
        {
            "JOYCODE_5_UP"
        }),             new MameManager.DefaultInputMap("P5_PADDLE_V_EXT", new string[]
        {
            "JOYCODE_5_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_PADDLE_V", new string[]
        {
            "MOUSECODE_6_ANALOG_Y",
            "JOYCODE_6_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P6_PADDLE_V", new string[]
        {
            "JOYCODE_6_UP"
        }),             new MameManager.DefaultInputMap("P6_PADDLE_V_EXT", new string[]
        {
            "JOYCODE_6_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_PADDLE_V", new string[]
        {
            "MOUSECODE_7_ANALOG_Y",
            "JOYCODE_7_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P7_PADDLE_V", new string[]
        {
            "JOYCODE_7_UP"
        }),             new MameManager.DefaultInputMap("P7_PADDLE_V_EXT", new string[]
        {
            "JOYCODE_7_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_PADDLE_V", new string[]
        {
            "MOUSECODE_8_ANALOG_Y",
            "JOYCODE_8_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P8_PADDLE_V", new string[]
        {
            "JOYCODE_8_UP"
        }),             new MameManager.DefaultInputMap("P8_PADDLE_V_EXT", new string[]
        {
            "JOYCODE_8_DOWN"
        }),
            new MameManager.DefaultInputMap("ANALOG_P1_DIAL", new string[]
        {
            "MOUSECODE_1_ANALOG_X",
            "JOYCODE_1_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P1_DIAL", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),             new MameManager.DefaultInputMap("P1_DIAL_EXT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_DIAL", new string[]
        {
            "MOUSECODE_2_ANALOG_X",
            "JOYCODE_2_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P2_DIAL", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_2_LEFT"
        }),             new MameManager.DefaultInputMap("P2_DIAL_EXT", new string[]
        {
            "KEYCODE_G",
            "JOYCODE_2_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_DIAL", new string[]
        {
            "MOUSECODE_3_ANALOG_X",
            "JOYCODE_3_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P3_DIAL", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_3_LEFT"
        }),             new MameManager.DefaultInputMap("P3_DIAL_EXT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_3_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_DIAL", new string[]
        {
            "MOUSECODE_4_ANALOG_X",
            "JOYCODE_4_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P4_DIAL", new string[]
        {
            "JOYCODE_4_LEFT"
        }),             new MameManager.DefaultInputMap("P4_DIAL_EXT", new string[]
        {
            "JOYCODE_4_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_DIAL", new string[]
        {
            "MOUSECODE_5_ANALOG_X",
            "JOYCODE_5_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P5_DIAL", new string[]
        {
            "JOYCODE_5_LEFT"
        }),             new MameManager.DefaultInputMap("P5_DIAL_EXT", new string[]
        {
            "JOYCODE_5_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_DIAL", new string[]
        {
            "MOUSECODE_6_ANALOG_X",
            "JOYCODE_6_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P6_DIAL", new string[]
        {
            "JOYCODE_6_LEFT"
        }),             new MameManager.DefaultInputMap("P6_DIAL_EXT", new string[]
        {
            "JOYCODE_6_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_DIAL", new string[]
        {
            "MOUSECODE_7_ANALOG_X",
            "JOYCODE_7_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P7_DIAL", new string[]
        {
            "JOYCODE_7_LEFT"
        }),             new MameManager.DefaultInputMap("P7_DIAL_EXT", new string[]
        {
            "JOYCODE_7_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_DIAL", new string[]
        {
            "MOUSECODE_8_ANALOG_X",
            "JOYCODE_8_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P8_DIAL", new string[]
        {
            "JOYCODE_8_LEFT"
        }),             new MameManager.DefaultInputMap("P8_DIAL_EXT", new string[]
        {
            "JOYCODE_8_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_DIAL_V", new string[]
        {
            "MOUSECODE_1_ANALOG_Y",
            "JOYCODE_1_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P1_DIAL_V", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("P1_DIAL_V_EXT", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_DIAL_V", new string[]
        {
            "MOUSECODE_2_ANALOG_Y",
            "JOYCODE_2_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P2_DIAL_V", new string[]
        {
            "KEYCODE_R",
            "JOYCODE_2_UP"
        }),             new MameManager.DefaultInputMap("P2_DIAL_V_EXT", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_2_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_DIAL_V", new string[]
        {
            "MOUSECODE_3_ANALOG_Y",
            "JOYCODE_3_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P3_DIAL_V", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_3_UP"
        }),             new MameManager.DefaultInputMap("P3_DIAL_V_EXT", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_3_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_DIAL_V", new string[]
        {
            "MOUSECODE_4_ANALOG_Y",
            "JOYCODE_4_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P4_DIAL_V", new string[]
        {
            "JOYCODE_4_UP"
        }),             new MameManager.DefaultInputMap("P4_DIAL_V_EXT", new string[]
        {
            "JOYCODE_4_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_DIAL_V", new string[]
        {
            "MOUSECODE_5_ANALOG_Y",
            "JOYCODE_5_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P5_DIAL_V", new string[]
        {
            "JOYCODE_5_UP"
        }),             new MameManager.DefaultInputMap("P5_DIAL_V_EXT", new string[]
        {
            "JOYCODE_5_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_DIAL_V", new string[]
        {
            "MOUSECODE_6_ANALOG_Y",
            "JOYCODE_6_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P6_DIAL_V", new string[]
        {
            "JOYCODE_6_UP"
        }),             new MameManager.DefaultInputMap("P6_DIAL_V_EXT", new string[]
        {
            "JOYCODE_6_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_DIAL_V", new string[]
        {
            "MOUSECODE_7_ANALOG_Y",
            "JOYCODE_7_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P7_DIAL_V", new string[]
        {
            "JOYCODE_7_UP"
        }),             new MameManager.DefaultInputMap("P7_DIAL_V_EXT", new string[]
        {
            "JOYCODE_7_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_DIAL_V", new string[]
        {
            "MOUSECODE_8_ANALOG_Y",
            "JOYCODE_8_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P8_DIAL_V", new string[]
        {
            "JOYCODE_8_UP"
        }),             new MameManager.DefaultInputMap("P8_DIAL_V_EXT", new string[]
        {
            "JOYCODE_8_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_TRACKBALL_X", new string[]
        {
            "MOUSECODE_1_ANALOG_X",
            "JOYCODE_1_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P1_TRACKBALL_X", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),             new MameManager.DefaultInputMap("P1_TRACKBALL_X_EXT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_TRACKBALL_X", new string[]
        {
            "MOUSECODE_2_ANALOG_X",
            "JOYCODE_2_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P2_TRACKBALL_X", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_2_LEFT"
        }),             new MameManager.DefaultInputMap("P2_TRACKBALL_X_EXT", new string[]
        {
            "KEYCODE_G",
            "JOYCODE_2_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_TRACKBALL_X", new string[]
        {
            "MOUSECODE_3_ANALOG_X",
            "JOYCODE_3_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P3_TRACKBALL_X", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_3_LEFT"
        }),             new MameManager.DefaultInputMap("P3_TRACKBALL_X_EXT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_3_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_TRACKBALL_X", new string[]
        {
            "MOUSECODE_4_ANALOG_X",
            "JOYCODE_4_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P4_TRACKBALL_X", new string[]
        {
            "JOYCODE_4_LEFT"
        }),             new MameManager.DefaultInputMap("P4_TRACKBALL_X_EXT", new string[]
        {
            "JOYCODE_4_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_TRACKBALL_X", new string[]
        {
            "MOUSECODE_5_ANALOG_X",
            "JOYCODE_5_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P5_TRACKBALL_X", new string[]
        {
            "JOYCODE_5_LEFT"
        }),             new MameManager.DefaultInputMap("P5_TRACKBALL_X_EXT", new string[]
        {
            "JOYCODE_5_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_TRACKBALL_X", new string[]
        {
            "MOUSECODE_6_ANALOG_X",
            "JOYCODE_6_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P6_TRACKBALL_X", new string[]
        {
            "JOYCODE_6_LEFT"
        }),             new MameManager.DefaultInputMap("P6_TRACKBALL_X_EXT", new string[]
        {
            "JOYCODE_6_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_TRACKBALL_X", new string[]
        {
            "MOUSECODE_7_ANALOG_X",
            "JOYCODE_7_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P7_TRACKBALL_X", new string[]
        {
            "JOYCODE_7_LEFT"
        }),             new MameManager.DefaultInputMap("P7_TRACKBALL_X_EXT", new string[]
        {
            "JOYCODE_7_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_TRACKBALL_X", new string[]
        {
            "MOUSECODE_8_ANALOG_X",
            "JOYCODE_8_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P8_TRACKBALL_X", new string[]
        {
            "JOYCODE_8_LEFT"
        }),             new MameManager.DefaultInputMap("P8_TRACKBALL_X_EXT", new string[]
        {
            "JOYCODE_8_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_1_ANALOG_Y",
            "JOYCODE_1_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P1_TRACKBALL_Y", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("P1_TRACKBALL_Y_EXT", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_2_ANALOG_Y",
            "JOYCODE_2_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P2_TRACKBALL_Y", new string[]
        {
            "KEYCODE_R",
            "JOYCODE_2_UP"
        }),             new MameManager.DefaultInputMap("P2_TRACKBALL_Y_EXT", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_2_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_3_ANALOG_Y",
            "JOYCODE_3_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P3_TRACKBALL_Y", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_3_UP"
        }),             new MameManager.DefaultInputMap("P3_TRACKBALL_Y_EXT", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_3_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_4_ANALOG_Y",
            "JOYCODE_4_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P4_TRACKBALL_Y", new string[]
        {
            "JOYCODE_4_UP"
        }),             new MameManager.DefaultInputMap("P4_TRACKBALL_Y_EXT", new string[]
        {
            "JOYCODE_4_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_5_ANALOG_Y",
            "JOYCODE_5_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P5_TRACKBALL_Y", new string[]
        {
            "JOYCODE_5_UP"
        }),             new MameManager.DefaultInputMap("P5_TRACKBALL_Y_EXT", new string[]
        {
            "JOYCODE_5_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_6_ANALOG_Y",
            "JOYCODE_6_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P6_TRACKBALL_Y", new string[]
        {
            "JOYCODE_6_UP"
        }),             new MameManager.DefaultInputMap("P6_TRACKBALL_Y_EXT", new string[]
        {
            "JOYCODE_6_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_7_ANALOG_Y",
            "JOYCODE_7_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P7_TRACKBALL_Y", new string[]
        {
            "JOYCODE_7_UP"
        }),             new MameManager.DefaultInputMap("P7_TRACKBALL_Y_EXT", new string[]
        {
            "JOYCODE_7_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_TRACKBALL_Y", new string[]
        {
            "MOUSECODE_8_ANALOG_Y",
            "JOYCODE_8_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P8_TRACKBALL_Y", new string[]
        {
            "JOYCODE_8_UP"
        }),             new MameManager.DefaultInputMap("P8_TRACKBALL_Y_EXT", new string[]
        {
            "JOYCODE_8_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_AD_STICK_X", new string[]
        {
            "JOYCODE_1_ANALOG_X",
            "MOUSECODE_1_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P1_AD_STICK_X", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),             new MameManager.DefaultInputMap("P1_AD_STICK_X_EXT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_AD_STICK_X", new string[]
        {
            "JOYCODE_2_ANALOG_X",
            "MOUSECODE_2_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P2_AD_STICK_X", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_2_LEFT"
        }),             new MameManager.DefaultInputMap("P2_AD_STICK_X_EXT", new string[]
        {
            "KEYCODE_G",
            "JOYCODE_2_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_AD_STICK_X", new string[]
        {
            "JOYCODE_3_ANALOG_X",
            "MOUSECODE_3_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P3_AD_STICK_X", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_3_LEFT"
        }),             new MameManager.DefaultInputMap("P3_AD_STICK_X_EXT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_3_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_AD_STICK_X", new string[]
        {
            "JOYCODE_4_ANALOG_X",
            "MOUSECODE_4_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P4_AD_STICK_X", new string[]
        {
            "JOYCODE_4_LEFT"
        }),             new MameManager.DefaultInputMap("P4_AD_STICK_X_EXT", new string[]
        {
            "JOYCODE_4_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_AD_STICK_X", new string[]
        {
            "JOYCODE_5_ANALOG_X",
            "MOUSECODE_5_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P5_AD_STICK_X", new string[]
        {
            "JOYCODE_5_LEFT"
        }),             new MameManager.DefaultInputMap("P5_AD_STICK_X_EXT", new string[]
        {
            "JOYCODE_5_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_AD_STICK_X", new string[]
        {
            "JOYCODE_6_ANALOG_X",
            "MOUSECODE_6_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P6_AD_STICK_X", new string[]
        {
            "JOYCODE_6_LEFT"
        }),             new MameManager.DefaultInputMap("P6_AD_STICK_X_EXT", new string[]
        {
            "JOYCODE_6_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_AD_STICK_X", new string[]
        {
            "JOYCODE_7_ANALOG_X",
            "MOUSECODE_7_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P7_AD_STICK_X", new string[]
        {
            "JOYCODE_7_LEFT"
        }),             new MameManager.DefaultInputMap("P7_AD_STICK_X_EXT", new string[]
        {
            "JOYCODE_7_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_AD_STICK_X", new string[]
        {
            "JOYCODE_8_ANALOG_X",
            "MOUSECODE_8_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P8_AD_STICK_X", new string[]
        {
            "JOYCODE_8_LEFT"
        }),             new MameManager.DefaultInputMap("P8_AD_STICK_X_EXT", new string[]
        {
            "JOYCODE_8_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_AD_STICK_Y", new string[]
        {
            "JOYCODE_1_ANALOG_Y",
            "MOUSECODE_1_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P1_AD_STICK_Y", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("P1_AD_STICK_Y_EXT", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_AD_STICK_Y", new string[]
        {
            "JOYCODE_2_ANALOG_Y",
            "MOUSECODE_2_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P2_AD_STICK_Y", new string[]
        {
            "KEYCODE_R",
            "JOYCODE_2_UP"
        }),             new MameManager.DefaultInputMap("P2_AD_STICK_Y_EXT", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_2_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_AD_STICK_Y", new string[]
        {
            "JOYCODE_3_ANALOG_Y",
            "MOUSECODE_3_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P3_AD_STICK_Y", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_3_UP"
        }),             new MameManager.DefaultInputMap("P3_AD_STICK_Y_EXT", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_3_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_AD_STICK_Y", new string[]
        {
            "JOYCODE_4_ANALOG_Y",
            "MOUSECODE_4_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P4_AD_STICK_Y", new string[]
        {
            "JOYCODE_4_UP"
        }),             new MameManager.DefaultInputMap("P4_AD_STICK_Y_EXT", new string[]
        {
            "JOYCODE_4_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_AD_STICK_Y", new string[]
        {
            "JOYCODE_5_ANALOG_Y",
            "MOUSECODE_5_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P5_AD_STICK_Y", new string[]
        {
            "JOYCODE_5_UP"
        }),             new MameManager.DefaultInputMap("P5_AD_STICK_Y_EXT", new string[]
        {
            "JOYCODE_5_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_AD_STICK_Y", new string[]
        {
            "JOYCODE_6_ANALOG_Y",
            "MOUSECODE_6_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P6_AD_STICK_Y", new string[]
        {
            "JOYCODE_6_UP"
        }),             new MameManager.DefaultInputMap("P6_AD_STICK_Y_EXT", new string[]
        {
            "JOYCODE_6_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_AD_STICK_Y", new string[]
        {
            "JOYCODE_7_ANALOG_Y",
            "MOUSECODE_7_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P7_AD_STICK_Y", new string[]
        {
            "JOYCODE_7_UP"
        }),             new MameManager.DefaultInputMap("P7_AD_STICK_Y_EXT", new string[]
        {
            "JOYCODE_7_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_AD_STICK_Y", new string[]
        {
            "JOYCODE_8_ANALOG_Y",
            "MOUSECODE_8_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P8_AD_STICK_Y", new string[]
        {
            "JOYCODE_8_UP"
        }),             new MameManager.DefaultInputMap("P8_AD_STICK_Y_EXT", new string[]
        {
            "JOYCODE_8_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_AD_STICK_Z", new string[]
        {
            "JOYCODE_1_ANALOG_Z"
        }),
            new MameManager.DefaultInputMap("ANALOG_P2_AD_STICK_Z", new string[]
        {
            "JOYCODE_2_ANALOG_Z"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_AD_STICK_Z", new string[]
        {
            "JOYCODE_3_ANALOG_Z"
        }),
            new MameManager.DefaultInputMap("ANALOG_P4_AD_STICK_Z", new string[]
        {
            "JOYCODE_4_ANALOG_Z"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_AD_STICK_Z", new string[]
        {
            "JOYCODE_5_ANALOG_Z"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_AD_STICK_Z", new string[]
        {
            "JOYCODE_6_ANALOG_Z"
        }),
            new MameManager.DefaultInputMap("ANALOG_P7_AD_STICK_Z", new string[]
        {
            "JOYCODE_7_ANALOG_Z"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_AD_STICK_Z", new string[]
        {
            "JOYCODE_8_ANALOG_Z"
        }),
            new MameManager.DefaultInputMap("ANALOG_P1_LIGHTGUN_X", new string[]
        {
            "GUNCODE_1_ANALOG_X",
            "MOUSECODE_1_ANALOG_X",
            "JOYCODE_1_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P1_LIGHTGUN_X", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),             new MameManager.DefaultInputMap("P1_LIGHTGUN_X_EXT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_LIGHTGUN_X", new string[]
        {
            "GUNCODE_2_ANALOG_X",
            "MOUSECODE_2_ANALOG_X",
            "JOYCODE_2_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P2_LIGHTGUN_X", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_2_LEFT"
        }),             new MameManager.DefaultInputMap("P2_LIGHTGUN_X_EXT", new string[]
        {
            "KEYCODE_G",
            "JOYCODE_2_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_LIGHTGUN_X", new string[]
        {
            "GUNCODE_3_ANALOG_X",
            "MOUSECODE_3_ANALOG_X",
            "JOYCODE_3_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P3_LIGHTGUN_X", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_3_LEFT"
        }),             new MameManager.DefaultInputMap("P3_LIGHTGUN_X_EXT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_3_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_LIGHTGUN_X", new string[]
        {
            "GUNCODE_4_ANALOG_X",
            "MOUSECODE_4_ANALOG_X",
            "JOYCODE_4_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P4_LIGHTGUN_X", new string[]
        {
            "JOYCODE_4_LEFT"
        }),             new MameManager.DefaultInputMap("P4_LIGHTGUN_X_EXT", new string[]
        {
            "JOYCODE_4_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_LIGHTGUN_X", new string[]
        {
            "GUNCODE_5_ANALOG_X",
            "MOUSECODE_5_ANALOG_X",
            "JOYCODE_5_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P5_LIGHTGUN_X", new string[]
        {
            "JOYCODE_5_LEFT"
        }),             new MameManager.DefaultInputMap("P5_LIGHTGUN_X_EXT", new string[]
        {
            "JOYCODE_5_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_LIGHTGUN_X", new string[]
        {
            "GUNCODE_6_ANALOG_X",
            "MOUSECODE_6_ANALOG_X",
            "JOYCODE_6_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P6_LIGHTGUN_X", new string[]
        {
            "JOYCODE_6_LEFT"
        }),             new MameManager.DefaultInputMap("P6_LIGHTGUN_X_EXT", new string[]
        {
            "JOYCODE_6_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_LIGHTGUN_X", new string[]
        {
            "GUNCODE_7_ANALOG_X",
            "MOUSECODE_7_ANALOG_X",
            "JOYCODE_7_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P7_LIGHTGUN_X", new string[]
        {
            "JOYCODE_7_LEFT"
        }),             new MameManager.DefaultInputMap("P7_LIGHTGUN_X_EXT", new string[]
        {
            "JOYCODE_7_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_LIGHTGUN_X", new string[]
        {
            "GUNCODE_8_ANALOG_X",
            "MOUSECODE_8_ANALOG_X",
            "JOYCODE_8_ANALOG_X"
        }),
            new MameManager.DefaultInputMap("P8_LIGHTGUN_X", new string[]
        {
            "JOYCODE_8_LEFT"
        }),             new MameManager.DefaultInputMap("P8_LIGHTGUN_X_EXT", new string[]
        {
            "JOYCODE_8_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_1_ANALOG_Y",
            "MOUSECODE_1_ANALOG_Y",
            "JOYCODE_1_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P1_LIGHTGUN_Y", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("P1_LIGHTGUN_Y_EXT", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_2_ANALOG_Y",
            "MOUSECODE_2_ANALOG_Y",
            "JOYCODE_2_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P2_LIGHTGUN_Y", new string[]
        {
            "KEYCODE_R",
            "JOYCODE_2_UP"
        }),             new MameManager.DefaultInputMap("P2_LIGHTGUN_Y_EXT", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_2_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_3_ANALOG_Y",
            "MOUSECODE_3_ANALOG_Y",
            "JOYCODE_3_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P3_LIGHTGUN_Y", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_3_UP"
        }),             new MameManager.DefaultInputMap("P3_LIGHTGUN_Y_EXT", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_3_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_4_ANALOG_Y",
            "MOUSECODE_4_ANALOG_Y",
            "JOYCODE_4_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P4_LIGHTGUN_Y", new string[]
        {
            "JOYCODE_4_UP"
        }),             new MameManager.DefaultInputMap("P4_LIGHTGUN_Y_EXT", new string[]
        {
            "JOYCODE_4_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_5_ANALOG_Y",
            "MOUSECODE_5_ANALOG_Y",
            "JOYCODE_5_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P5_LIGHTGUN_Y", new string[]
        {
            "JOYCODE_5_UP"
        }),             new MameManager.DefaultInputMap("P5_LIGHTGUN_Y_EXT", new string[]
        {
            "JOYCODE_5_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_6_ANALOG_Y",
            "MOUSECODE_6_ANALOG_Y",
            "JOYCODE_6_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P6_LIGHTGUN_Y", new string[]
        {
            "JOYCODE_6_UP"
        }),             new MameManager.DefaultInputMap("P6_LIGHTGUN_Y_EXT", new string[]
        {
            "JOYCODE_6_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_7_ANALOG_Y",
            "MOUSECODE_7_ANALOG_Y",
            "JOYCODE_7_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P7_LIGHTGUN_Y", new string[]
        {
            "JOYCODE_7_UP"
        }),             new MameManager.DefaultInputMap("P7_LIGHTGUN_Y_EXT", new string[]
        {
            "JOYCODE_7_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_LIGHTGUN_Y", new string[]
        {
            "GUNCODE_8_ANALOG_Y",
            "MOUSECODE_8_ANALOG_Y",
            "JOYCODE_8_ANALOG_Y"
        }),
            new MameManager.DefaultInputMap("P8_LIGHTGUN_Y", new string[]
        {
            "JOYCODE_8_UP"
        }),             new MameManager.DefaultInputMap("P8_LIGHTGUN_Y_EXT", new string[]
        {
            "JOYCODE_8_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_MOUSE_X", new string[]
        {
            "MOUSECODE_1_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P1_MOUSE_X", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),
            new MameManager.DefaultInputMap("P1_MOUSE_X_EXT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_MOUSE_X", new string[]
        {
            "MOUSECODE_2_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P2_MOUSE_X", new string[]
        {
            "KEYCODE_D",
            "JOYCODE_2_LEFT"
        }),
            new MameManager.DefaultInputMap("P2_MOUSE_X_EXT", new string[]
        {
            "KEYCODE_G",
            "JOYCODE_2_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_MOUSE_X", new string[]
        {
            "MOUSECODE_3_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P3_MOUSE_X", new string[]
        {
            "KEYCODE_J",
            "JOYCODE_3_LEFT"
        }),
            new MameManager.DefaultInputMap("P3_MOUSE_X_EXT", new string[]
        {
            "KEYCODE_L",
            "JOYCODE_3_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_MOUSE_X", new string[]
        {
            "MOUSECODE_4_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P4_MOUSE_X", new string[]
        {
            "JOYCODE_4_LEFT"
        }),
            new MameManager.DefaultInputMap("P4_MOUSE_X_EXT", new string[]
        {
            "JOYCODE_4_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_MOUSE_X", new string[]
        {
            "MOUSECODE_5_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P5_MOUSE_X", new string[]
        {
            "JOYCODE_5_LEFT"
        }),
            new MameManager.DefaultInputMap("P5_MOUSE_X_EXT", new string[]
        {
            "JOYCODE_5_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_MOUSE_X", new string[]
        {
            "MOUSECODE_6_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P6_MOUSE_X", new string[]
        {
            "JOYCODE_6_LEFT"
        }),
            new MameManager.DefaultInputMap("P6_MOUSE_X_EXT", new string[]
        {
            "JOYCODE_6_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_MOUSE_X", new string[]
        {
            "MOUSECODE_7_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P7_MOUSE_X", new string[]
        {
            "JOYCODE_7_LEFT"
        }),
            new MameManager.DefaultInputMap("P7_MOUSE_X_EXT", new string[]
        {
            "JOYCODE_7_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_MOUSE_X", new string[]
        {
            "MOUSECODE_8_ANALOG_X"
        }),             new MameManager.DefaultInputMap("P8_MOUSE_X", new string[]
        {
            "JOYCODE_8_LEFT"
        }),
            new MameManager.DefaultInputMap("P8_MOUSE_X_EXT", new string[]
        {
            "JOYCODE_8_RIGHT"
        }),             new MameManager.DefaultInputMap("ANALOG_P1_MOUSE_Y", new string[]
        {
            "MOUSECODE_1_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P1_MOUSE_Y", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),
            new MameManager.DefaultInputMap("P1_MOUSE_Y_EXT", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P2_MOUSE_Y", new string[]
        {
            "MOUSECODE_2_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P2_MOUSE_Y", new string[]
        {
            "KEYCODE_R",
            "JOYCODE_2_UP"
        }),
            new MameManager.DefaultInputMap("P2_MOUSE_Y_EXT", new string[]
        {
            "KEYCODE_F",
            "JOYCODE_2_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P3_MOUSE_Y", new string[]
        {
            "MOUSECODE_3_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P3_MOUSE_Y", new string[]
        {
            "KEYCODE_I",
            "JOYCODE_3_UP"
        }),
            new MameManager.DefaultInputMap("P3_MOUSE_Y_EXT", new string[]
        {
            "KEYCODE_K",
            "JOYCODE_3_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P4_MOUSE_Y", new string[]
        {
            "MOUSECODE_4_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P4_MOUSE_Y", new string[]
        {
            "JOYCODE_4_UP"
        }),
            new MameManager.DefaultInputMap("P4_MOUSE_Y_EXT", new string[]
        {
            "JOYCODE_4_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P5_MOUSE_Y", new string[]
        {
            "MOUSECODE_5_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P5_MOUSE_Y", new string[]
        {
            "JOYCODE_5_UP"
        }),
            new MameManager.DefaultInputMap("P5_MOUSE_Y_EXT", new string[]
        {
            "JOYCODE_5_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P6_MOUSE_Y", new string[]
        {
            "MOUSECODE_6_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P6_MOUSE_Y", new string[]
        {
            "JOYCODE_6_UP"
        }),
            new MameManager.DefaultInputMap("P6_MOUSE_Y_EXT", new string[]
        {
            "JOYCODE_6_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P7_MOUSE_Y", new string[]
        {
            "MOUSECODE_7_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P7_MOUSE_Y", new string[]
        {
            "JOYCODE_7_UP"
        }),
            new MameManager.DefaultInputMap("P7_MOUSE_Y_EXT", new string[]
        {
            "JOYCODE_7_DOWN"
        }),             new MameManager.DefaultInputMap("ANALOG_P8_MOUSE_Y", new string[]
        {
            "MOUSECODE_8_ANALOG_Y"
        }),             new MameManager.DefaultInputMap("P8_MOUSE_Y", new string[]
        {
            "JOYCODE_8_UP"
        }),
            new MameManager.DefaultInputMap("P8_MOUSE_Y_EXT", new string[]
        {
            "JOYCODE_8_DOWN"
        }),             new MameManager.DefaultInputMap("KEYBOARD", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("UI_ON_SCREEN_DISPLAY", new string[]
        {
            "KEYCODE_TILDE"
        }),             new MameManager.DefaultInputMap("UI_DEBUG_BREAK", new string[]
        {
            "KEYCODE_TILDE"
        }),
            new MameManager.DefaultInputMap("UI_CONFIGURE", new string[]
        {
            "KEYCODE_TAB"
        }),             new MameManager.DefaultInputMap("UI_PAUSE", new string[]
        {
            "KEYCODE_P"
        }),             new MameManager.DefaultInputMap("UI_RESET_MACHINE", new string[]
        {
            "KEYCODE_F3, KEYCODE_LSHIFT"
        }),
            new MameManager.DefaultInputMap("UI_SOFT_RESET", new string[]
        {
            "KEYCODE_F3",
            "!KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_SHOW_GFX", new string[]
        {
            "KEYCODE_F4"
        }),             new MameManager.DefaultInputMap("UI_FRAMESKIP_DEC", new string[]
        {
            "KEYCODE_F8"
        }),             new MameManager.DefaultInputMap("UI_FRAMESKIP_INC", new string[]
        {
            "KEYCODE_F9"
        }),
            new MameManager.DefaultInputMap("UI_THROTTLE", new string[]
        {
            "KEYCODE_F10"
        }),             new MameManager.DefaultInputMap("UI_SHOW_FPS", new string[]
        {
            "KEYCODE_F11",
            "!KEYCODE_LCONTROL",
            "!KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_SNAPSHOT", new string[]
        {
            "KEYCODE_F12",
            "!KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_RECORD_MOVIE", new string[]
        {
            "KEYCODE_F12, KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_TOGGLE_CHEAT", new string[]
        {
            "KEYCODE_F6"
        }),
            new MameManager.DefaultInputMap("UI_UP", new string[]
        {
            "KEYCODE_UP",
            "JOYCODE_1_UP"
        }),             new MameManager.DefaultInputMap("UI_DOWN", new string[]
        {
            "KEYCODE_DOWN",
            "JOYCODE_1_DOWN"
        }),
            new MameManager.DefaultInputMap("UI_LEFT", new string[]
        {
            "KEYCODE_LEFT",
            "JOYCODE_1_LEFT"
        }),             new MameManager.DefaultInputMap("UI_RIGHT", new string[]
        {
            "KEYCODE_RIGHT",
            "JOYCODE_1_RIGHT"
        }),             new MameManager.DefaultInputMap("UI_HOME", new string[]
        {
            "KEYCODE_HOME"
        }),             new MameManager.DefaultInputMap("UI_END", new string[]
        {
            "KEYCODE_END"
        }),
            new MameManager.DefaultInputMap("UI_SELECT", new string[]
        {
            "KEYCODE_ENTER",
            "JOYCODE_1_BUTTON1"
        }),             new MameManager.DefaultInputMap("UI_CANCEL", new string[]
        {
            "KEYCODE_ESC"
        }),             new MameManager.DefaultInputMap("UI_CLEAR", new string[]
        {
            "KEYCODE_DEL"
        }),
            new MameManager.DefaultInputMap("UI_PAN_UP", new string[]
        {
            "KEYCODE_PGUP",
            "!KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_PAN_DOWN", new string[]
        {
            "KEYCODE_PGDN",
            "!KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_PAN_LEFT", new string[]
        {
            "KEYCODE_PGUP, KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_PAN_RIGHT", new string[]
        {
            "KEYCODE_PGDN, KEYCODE_LSHIFT"
        }),
            new MameManager.DefaultInputMap("UI_SHOW_PROFILER", new string[]
        {
            "KEYCODE_F11, KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_TOGGLE_UI", new string[]
        {
            "KEYCODE_SCRLOCK"
        }),             new MameManager.DefaultInputMap("UI_TOGGLE_DEBUG", new string[]
        {
            "KEYCODE_F5"
        }),
            new MameManager.DefaultInputMap("UI_SAVE_STATE", new string[]
        {
            "KEYCODE_F7, KEYCODE_LSHIFT"
        }),             new MameManager.DefaultInputMap("UI_LOAD_STATE", new string[]
        {
            "KEYCODE_F7",
            "!KEYCODE_LSHIFT"
        }),
            new MameManager.DefaultInputMap("UI_ADD_CHEAT", new string[]
        {
            "KEYCODE_A"
        }),             new MameManager.DefaultInputMap("UI_DELETE_CHEAT", new string[]
        {
            "KEYCODE_D"
        }),             new MameManager.DefaultInputMap("UI_SAVE_CHEAT", new string[]
        {
            "KEYCODE_S"
        }),             new MameManager.DefaultInputMap("UI_WATCH_VALUE", new string[]
        {
            "KEYCODE_W"
        }),
            new MameManager.DefaultInputMap("UI_EDIT_CHEAT", new string[]
        {
            "KEYCODE_E"
        }),             new MameManager.DefaultInputMap("UI_TOGGLE_CROSSHAIR", new string[]
        {
            "KEYCODE_F1"
        }),             new MameManager.DefaultInputMap("OSD_1", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("OSD_2", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_3", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_4", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("OSD_5", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_6", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_7", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_8", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("OSD_9", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_10", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_11", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_12", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("OSD_13", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_14", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("OSD_15", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("OSD_16", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("UNKNOWN", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("SPECIAL", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("OTHER", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("DIPSWITCH_NAME", new string[]
        {
            "CODE_NONE"
        }),             new MameManager.DefaultInputMap("CONFIG_NAME", new string[]
        {
            "CODE_NONE"
        }),
            new MameManager.DefaultInputMap("END", new string[]
        {
            "CODE_NONE"
        })
        };

        /// <summary>
        /// Runs after every field initializer, so KeyCodeMap and DefaultInputMaps are already
        /// filled when this body starts. Every char row has also already gone through VkKeyScan
        /// under the keyboard layout active at that moment. A later change of layout does not reach
        /// KeyCodeMap or KeyHash. Both hashes are created before anything is added to them, which
        /// is why GenerateDefaultInputMap is called last.
        /// </summary>
        public MameManager()
        {
            // Created with the default string comparer, so lookups are case-sensitive: "keycode_a"
            // does not find "KEYCODE_A".
            KeyHash = new Dictionary<string, int>();
            // Created here, before GenerateDefaultInputMap runs, because that method adds to this
            // table and would throw NullReferenceException if the table did not exist yet. Its
            // string keys are compared with ordinary case-sensitive string equality.
            DefaultInputHash = new Hashtable();
            // Index into KeyCodeMap. The loop visits every row once, in table order, from
            // KEYCODE_ESC to KEYCODE_CANCEL.
            int i = 0;
            // Bounded by the array's own length, so adding or removing rows in the KeyCodeMap
            // initializer needs no change here.
            while (i < KeyCodeMap.Length) {
                // Dictionary.Add throws ArgumentException if a Name occurs twice, so every row of
                // KeyCodeMap needs a distinct Name. Rows with equal KeyCode values under different
                // names are allowed, and both are kept. On a US layout the KEYCODE_A row stores 65
                // here, the low byte of VkKeyScan('A').
                KeyHash.Add(KeyCodeMap[i].Name, KeyCodeMap[i].KeyCode);
                i++;
            }
            // Fills DefaultInputHash from DefaultInputMaps. The method is public but relies on
            // running once per instance. It uses Hashtable.Add, so calling it again on the same
            // instance meets names that are already stored and throws ArgumentException.
            GenerateDefaultInputMap();
        }

        /// <summary>
        /// Finds the KEYCODE_ name for a virtual-key number by scanning KeyCodeMap row by row, one
        /// comparison per row until a match. Because it reads the array and not KeyHash, it still
        /// works after Dispose and sees later edits to KeyCodeMap. For example,
        /// GetKeyName((int)Keys.OemMinus), that is 189, returns "KEYCODE_MINUS" from index 11,
        /// provided no earlier row holds 189. A number that no row holds returns null, so callers
        /// must check the result before using it.
        /// </summary>
        public string GetKeyName(int KeyCode)
        {
            int i = 0;
            // Stops at the array's current length, so after a miss every row, including the last
            // one (KEYCODE_CANCEL), has been checked.
            while (i < this.KeyCodeMap.Length)
            {
                // Compares exact integers with no masking. A value that carries modifier bits,
                // such as a Keys value combined with Keys.Shift, matches only a row that stores
                // exactly that combined value.
                if (this.KeyCodeMap[i].KeyCode == KeyCode)
                {
                    // Returns on the first hit, so this method never reaches a later row that
                    // holds the same number.
                    return this.KeyCodeMap[i].Name;
                }
                i++;
            }
            // Reached only when no row matched. The result is null, not an empty string, so
            // callers must test for null.
            return null;
        }

        /// <summary>
        /// Stores each DefaultInputMap in DefaultInputHash as Name → Sequence. The array references
        /// are stored unchanged, so the table and DefaultInputMaps share the same string arrays.
        /// The constructor already calls this method, so a second call meets the same names and
        /// throws ArgumentException on the first Add. That first Add fails before anything is
        /// added, so the table is left as it was. After Dispose, DefaultInputHash is null and a
        /// call throws NullReferenceException.
        /// </summary>
        public void GenerateDefaultInputMap()
        {
            // Walks the array in order. When all names are distinct, the order does not change the
            // result.
            for (int i = 0; i < DefaultInputMaps.Length; i++)
            {
                // Skips null slots, so a row set to null in the public array is left out instead
                // of causing a NullReferenceException when .Name is read. A row whose Sequence is
                // null is still added, with a null value, and a read from the Hashtable cannot
                // tell that value apart from a missing name.
                if (DefaultInputMaps[i] != null)
                    DefaultInputHash.Add(DefaultInputMaps[i].Name, DefaultInputMaps[i].Sequence);
            }
        }

        /// <summary>
        /// Empties and drops the two lookup tables. Each one is checked for null first, so a second
        /// call finds both null and does nothing. KeyCodeMap, DefaultInputMaps and the other arrays
        /// are left as they are, so GetKeyName keeps working afterwards. Any use of KeyHash or
        /// DefaultInputHash after this call throws NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            // Guards against a repeated Dispose, which would otherwise call Clear on null.
            if (KeyHash != null)
            {
                // Clearing before the field is dropped means any other code still holding this
                // Dictionary sees it empty, not still filled.
                KeyHash.Clear();
                // Leaving the field null is what lets the check above turn a second Dispose into a
                // no-op.
                KeyHash = null;
            }
            // Same null guard for the second table, so Dispose can safely be called more than
            // once.
            if (DefaultInputHash != null)
            {
                // Clearing empties the table for anyone else holding a reference to it. The string
                // arrays it pointed to are still reachable through DefaultInputMaps.
                DefaultInputHash.Clear();
                DefaultInputHash = null;
            }
        }

        /// <summary>
        /// Pairs one input code with a list of code strings. The list is kept by reference, not
        /// copied, so later Add or Remove calls on the caller's list show up through this node. No
        /// member of this class creates InputNode objects.
        /// </summary>
        public class InputNode
        {
            /// <summary>
            /// The input code this node describes. It is stored as given, without a null or format
            /// check.
            /// </summary>
            public string Code;
            /// <summary>
            /// Holds whatever List&lt;string&gt; the constructor received. It is null if null was
            /// passed, since nothing checks it.
            /// </summary>
            public List<string> SequenceArray;

            /// <summary>
            /// Stores both arguments as they are, with no validation and no copying.
            /// </summary>
            public InputNode(string code, List<string> sequence)
            {
                Code = code;
                SequenceArray = sequence;
            }
        }

        /// <summary>
        /// One row of DescriptionMaps. Name is the descriptive text, and Type is the control type
        /// key that matches LabelMap.Name. The same Name can appear in several rows with different
        /// Types, so a search by Name may find more than one row.
        /// </summary>
        public class DescriptionMap
        {
            /// <summary>
            /// Descriptive text such as "270 Steering Wheel". Not unique across DescriptionMaps.
            /// </summary>
            public string Name;
            /// <summary>
            /// Control type key such as "paddle"; the rows of LabelMaps with this Name give its
            /// inputs and labels. "other" has no such rows.
            /// </summary>
            public string Type;

            /// <summary>
            /// Stores the description first and the type second, in the same order as the
            /// DescriptionMaps rows, with no checks.
            /// </summary>
            public DescriptionMap(string name, string type)
            {
                Name = name;
                Type = type;
            }
        }

        /// <summary>
        /// One row of LabelMaps. Its field names are used differently from DescriptionMap's. Here
        /// Name holds the control type key that DescriptionMap.Type points to, Type holds an input
        /// suffix such as "JOYSTICK_UP", and Direction holds a label such as "Up".
        /// </summary>
        public class LabelMap
        {
            /// <summary>
            /// Control type key, such as "doublejoy4way". It repeats once for each input of that
            /// type, so finding all inputs of a type means collecting every row with this Name.
            /// </summary>
            public string Name;
            /// <summary>
            /// Input suffix without a player prefix, such as "TRACKBALL_Y_EXT"; adding "P1_" gives
            /// the matching DefaultInputMaps name.
            /// </summary>
            public string Type;
            /// <summary>
            /// Short label for that input, such as "Down", "Fast", "On" or "??". It is free text,
            /// not a code name.
            /// </summary>
            public string Direction;

            /// <summary>
            /// Parameters come in the order name, type, direction, the same as in the LabelMaps
            /// rows, such as ("paddle", "PADDLE_EXT", "Right").
            /// </summary>
            public LabelMap(string name, string type, string direction)
            {
                Name = name;
                Type = type;
                Direction = direction;
            }
        }

        /// <summary>
        /// One default binding: an input name and the code strings bound to it. Sequence is stored
        /// by reference and becomes the value stored under Name in DefaultInputHash, so both places
        /// share one array.
        /// </summary>
        public class DefaultInputMap
        {
            /// <summary>
            /// Input name such as "P3_BUTTON2" or "UI_SNAPSHOT". It is used as the DefaultInputHash
            /// key, so it must be unique across DefaultInputMaps.
            /// </summary>
            public string Name;
            /// <summary>
            /// Codes bound to the input, from one to three elements in the rows above. Elements can
            /// be "CODE_NONE", carry a leading "!", or hold a comma-joined pair.
            /// </summary>
            public string[] Sequence;

            /// <summary>
            /// Keeps the given array without copying it, so later edits to that array show through
            /// both this row and DefaultInputHash.
            /// </summary>
            public DefaultInputMap(string name, string[] sequence)
            {
                Name = name;
                Sequence = sequence;
            }
        }

        /// <summary>
        /// One row of KeyCodeMap: a KEYCODE_ name and a virtual-key number. The three constructors
        /// differ only in how they get the number, and C# chooses among them by the static type of
        /// the second argument. A char goes through the keyboard layout, an int is stored as given,
        /// and a VirtualKeys value is converted to its underlying number.
        /// </summary>
        public class KeyCodeNode
        {
            /// <summary>
            /// KEYCODE_ name. KeyHash uses it as a key, so it must be unique within KeyCodeMap.
            /// </summary>
            public string Name;
            /// <summary>
            /// Virtual-key number compared by GetKeyName and stored as the KeyHash value. Several
            /// rows may share one number.
            /// </summary>
            public int KeyCode;

            /// <summary>
            /// Chosen for char literals such as 'Q'. It turns the character into the virtual key
            /// that types it on the keyboard layout active when the row is built, so the stored
            /// number can change with the layout.
            /// </summary>
            public KeyCodeNode(string name, char keycode)
            {
                this.Name = name;
                // VkKeyScan returns the virtual-key code in its low byte and the shift state in
                // its high byte, and the byte cast keeps only the low byte. For 'A' on a US layout
                // the API returns 0x0141 (Shift plus 0x41), and 65 is stored, the same value as
                // Keys.A. If no key on the layout types the character, the API returns -1, which
                // the cast turns into 255 in an unchecked context.
                KeyCode = (byte)Win32.VkKeyScan(keycode);
            }

            /// <summary>
            /// Chosen for int arguments, such as the (int)Keys rows and the literal 0. The value is
            /// stored with no range check, so GetKeyName finds it only by that exact number.
            /// </summary>
            public KeyCodeNode(string name, int keycode)
            {
                this.Name = name;
                KeyCode = keycode;
            }

            /// <summary>
            /// Chosen for VirtualKeys arguments.
            /// </summary>
            public KeyCodeNode(string name, VirtualKeys keycode)
            {
                this.Name = name;
                // Stores the enum's underlying value as an int, so these rows compare directly
                // with numbers from the other two constructors.
                KeyCode = (int)keycode;
            }
        }
    }
}
