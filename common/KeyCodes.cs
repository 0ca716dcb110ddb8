using System;

/// <summary>
/// One table of keys: display name, Windows virtual-key code (the KeyValue a form's KeyDown gives) and
/// DirectInput scan code (DIK_*), in scan-code order. Left Shift/Ctrl/Alt carry the generic VK codes
/// a form reports for either side. Shared by the exit plugin (003) and the setup wizard (006).
/// </summary>
public static class KeyCodes
{
    private static readonly object[] Table =
    {
        "Escape", 0x1B, 0x01,
        "1", 0x31, 0x02,
        "2", 0x32, 0x03,
        "3", 0x33, 0x04,
        "4", 0x34, 0x05,
        "5", 0x35, 0x06,
        "6", 0x36, 0x07,
        "7", 0x37, 0x08,
        "8", 0x38, 0x09,
        "9", 0x39, 0x0A,
        "0", 0x30, 0x0B,
        "-", 0xBD, 0x0C,
        "=", 0xBB, 0x0D,
        "Backspace", 0x08, 0x0E,
        "Tab", 0x09, 0x0F,
        "Q", 0x51, 0x10,
        "W", 0x57, 0x11,
        "E", 0x45, 0x12,
        "R", 0x52, 0x13,
        "T", 0x54, 0x14,
        "Y", 0x59, 0x15,
        "U", 0x55, 0x16,
        "I", 0x49, 0x17,
        "O", 0x4F, 0x18,
        "P", 0x50, 0x19,
        "[", 0xDB, 0x1A,
        "]", 0xDD, 0x1B,
        "Enter", 0x0D, 0x1C,
        "Left Ctrl", 0x11, 0x1D,
        "A", 0x41, 0x1E,
        "S", 0x53, 0x1F,
        "D", 0x44, 0x20,
        "F", 0x46, 0x21,
        "G", 0x47, 0x22,
        "H", 0x48, 0x23,
        "J", 0x4A, 0x24,
        "K", 0x4B, 0x25,
        "L", 0x4C, 0x26,
        ";", 0xBA, 0x27,
        "'", 0xDE, 0x28,
        "`", 0xC0, 0x29,
        "Left Shift", 0x10, 0x2A,
        "\\", 0xDC, 0x2B,
        "Z", 0x5A, 0x2C,
        "X", 0x58, 0x2D,
        "C", 0x43, 0x2E,
        "V", 0x56, 0x2F,
        "B", 0x42, 0x30,
        "N", 0x4E, 0x31,
        "M", 0x4D, 0x32,
        ",", 0xBC, 0x33,
        ".", 0xBE, 0x34,
        "/", 0xBF, 0x35,
        "Right Shift", 0xA1, 0x36,
        "Num *", 0x6A, 0x37,
        "Left Alt", 0x12, 0x38,
        "Space", 0x20, 0x39,
        "Caps Lock", 0x14, 0x3A,
        "F1", 0x70, 0x3B,
        "F2", 0x71, 0x3C,
        "F3", 0x72, 0x3D,
        "F4", 0x73, 0x3E,
        "F5", 0x74, 0x3F,
        "F6", 0x75, 0x40,
        "F7", 0x76, 0x41,
        "F8", 0x77, 0x42,
        "F9", 0x78, 0x43,
        "F10", 0x79, 0x44,
        "Num Lock", 0x90, 0x45,
        "Scroll Lock", 0x91, 0x46,
        "Num 7", 0x67, 0x47,
        "Num 8", 0x68, 0x48,
        "Num 9", 0x69, 0x49,
        "Num -", 0x6D, 0x4A,
        "Num 4", 0x64, 0x4B,
        "Num 5", 0x65, 0x4C,
        "Num 6", 0x66, 0x4D,
        "Num +", 0x6B, 0x4E,
        "Num 1", 0x61, 0x4F,
        "Num 2", 0x62, 0x50,
        "Num 3", 0x63, 0x51,
        "Num 0", 0x60, 0x52,
        "Num .", 0x6E, 0x53,
        "F11", 0x7A, 0x57,
        "F12", 0x7B, 0x58,
        "Num Enter", 0x0D, 0x9C,
        "Right Ctrl", 0xA3, 0x9D,
        "Num /", 0x6F, 0xB5,
        "Print Screen", 0x2C, 0xB7,
        "Right Alt", 0xA5, 0xB8,
        "Pause", 0x13, 0xC5,
        "Home", 0x24, 0xC7,
        "Up", 0x26, 0xC8,
        "Page Up", 0x21, 0xC9,
        "Left", 0x25, 0xCB,
        "Right", 0x27, 0xCD,
        "End", 0x23, 0xCF,
        "Down", 0x28, 0xD0,
        "Page Down", 0x22, 0xD1,
        "Insert", 0x2D, 0xD2,
        "Delete", 0x2E, 0xD3,
        "Left Windows", 0x5B, 0xDB,
        "Right Windows", 0x5C, 0xDC,
        "Menu", 0x5D, 0xDD,
    };

    /// <summary>Row i: [i,0] the VK code, [i,1] the scan code of KeyList()[i].</summary>
    public static readonly int[,] WinKeyTransTable = new int[Table.Length / 3, 2];
    private static readonly string[] Names = new string[Table.Length / 3];

    static KeyCodes()
    {
        for (int i = 0; i < Names.Length; i++)
        {
            Names[i] = (string)Table[i * 3];
            WinKeyTransTable[i, 0] = (int)Table[i * 3 + 1];
            WinKeyTransTable[i, 1] = (int)Table[i * 3 + 2];
        }
    }

    /// <summary>The key names in table order.</summary>
    public static object[] KeyList()
    {
        return (object[])Names.Clone();
    }

    /// <summary>Name of a scan code; "" when the table has none.</summary>
    public static string DIKToString(int dik)
    {
        int row = Find(1, dik);
        return row < 0 ? "" : Names[row];
    }

    /// <summary>Name of a virtual-key code; "" when the table has none.</summary>
    public static string KeyToString(int vk)
    {
        int row = Find(0, vk);
        return row < 0 ? "" : Names[row];
    }

    /// <summary>Scan code of a virtual-key code; 0 (no key) when the table has none.</summary>
    public static int KeyToDIK(int vk)
    {
        int row = Find(0, vk);
        return row < 0 ? 0 : WinKeyTransTable[row, 1];
    }

    private static int Find(int column, int code)
    {
        for (int i = 0; i < Names.Length; i++)
            if (WinKeyTransTable[i, column] == code)
                return i;
        return -1;
    }
}
