/*
 * Holds the file as a list of raw lines. Every public read and write first reloads the file
 * through Load, finds the section with FindSection and the key line inside it with FindKey, edits
 * the list in place and writes the whole list back through Save. The typed Read...Default and
 * Write... helpers all go through Find, ReadValue or WriteValue. Because the lines are replaced on
 * every call, changes made to the file by others between calls are picked up rather than
 * overwritten.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;

/// <summary>
/// One key/value pair of an INI section.
/// </summary>
public class IniKey
{
    public string Key;
    public string Value;

    public IniKey(string key, string value)
    {
        Key = key;
        Value = value;
    }
}

/// <summary>
/// Profile (INI) file with Win32 semantics: section and key names are case-insensitive, a missing value
/// reads as "", a null value deletes the key, and every write reaches the file at once. Unknown lines,
/// comments and order are kept.
/// </summary>
public class IniFile
{
    /// <summary>
    /// With a null or empty path, Load keeps the current lines and Save writes nothing, so values
    /// live only in this object.
    /// </summary>
    public string path;
    private List<string> lines = new List<string>();

    public IniFile(string INIPath)
    {
        path = INIPath;
    }

    /// <summary>
    /// Reads the file again before every call, as the Win32 profile functions do, so that several
    /// IniFile objects on one file never overwrite each other's writes.
    /// </summary>
    private void Load()
    {
        if (String.IsNullOrEmpty(path))
            return;
        // The list is cleared before reading. A missing or unreadable file therefore leaves it
        // empty (the exception is swallowed), reads give "", and the next write creates the file.
        lines.Clear();
        try
        {
            lines.AddRange(File.ReadAllLines(path));
        }
        catch { }
    }

    private void Save(bool throwOnError = false)
    {
        if (String.IsNullOrEmpty(path))
            return;
        try
        {
            string folder = Path.GetDirectoryName(Path.GetFullPath(path));
            if (!Directory.Exists(folder))
                Directory.CreateDirectory(folder);
            // The file is written as UTF-8 without a byte-order mark, replacing its whole content.
            File.WriteAllLines(path, lines.ToArray(), new UTF8Encoding(false));
        }
        catch
        {
            // All other writes pass false, so their failures are silently lost.
            if (throwOnError)
                throw;
        }
    }

    private static string SectionName(string line)
    {
        string t = line.Trim();
        // "  [Main] ; x" gives "Main" and "[]" gives "". A line with no closing bracket is not a
        // header.
        if (t.StartsWith("[") && t.LastIndexOf(']') > 0)
            return t.Substring(1, t.LastIndexOf(']') - 1).Trim();
        return null;
    }

    private static bool IsKeyLine(string line, out string key, out string value)
    {
        key = value = null;
        string t = line.TrimStart();
        // Comment lines are never key lines, even when they contain '='.
        if (t.StartsWith(";") || t.StartsWith("#"))
            return false;
        // The split is at the first '=', so "a=b=c" gives key "a" and value "b=c". "=x" has an
        // empty key and is rejected.
        int eq = line.IndexOf('=');
        if (eq < 0)
            return false;
        key = line.Substring(0, eq).Trim();
        value = line.Substring(eq + 1).Trim();
        return key.Length > 0;
    }

    private static bool Same(string a, string b)
    {
        return String.Equals(a, b, StringComparison.OrdinalIgnoreCase);
    }

    /// <summary>Index of the section header line, or -1; end is the index after its last line.</summary>
    private int FindSection(string section, out int end)
    {
        // Only the first header with the name counts, so keys in a later duplicate section are
        // never read. The section runs up to the next header or the end of the file, including
        // blank and comment lines.
        end = -1;
        for (int i = 0; i < lines.Count; i++)
        {
            string name = SectionName(lines[i]);
            if (name != null && Same(name, section))
            {
                end = i + 1;
                while (end < lines.Count && SectionName(lines[end]) == null)
                    end++;
                return i;
            }
        }
        return -1;
    }

    private int FindKey(string section, string key)
    {
        // The reload happens here, so Find and WriteValue both work on fresh lines.
        Load();
        int end;
        int start = FindSection(section, out end);
        if (start < 0)
            return -1;
        for (int i = start + 1; i < end; i++)
        {
            string k, v;
            if (IsKeyLine(lines[i], out k, out v) && Same(k, key))
                return i;
        }
        return -1;
    }

    /// <summary>The key's value, or null when the key is missing.</summary>
    private string Find(string Section, string Key)
    {
        // A null section or key gives null without reading the file.
        int i = Section == null || Key == null ? -1 : FindKey(Section, Key);
        if (i < 0)
            return null;
        string k, v;
        // The line is parsed again only to get its trimmed value.
        IsKeyLine(lines[i], out k, out v);
        return v;
    }

    public string ReadValue(string Section, string Key)
    {
        return Find(Section, Key) ?? "";
    }

    public void WriteValue(string Section, string Key, string Value)
    {
        if (Section == null || Key == null)
            return;
        int i = FindKey(Section, Key);
        // A null value removes only the first matching line. A missing key leaves the file
        // unwritten.
        if (Value == null)
        {
            if (i >= 0)
            {
                lines.RemoveAt(i);
                Save();
            }
            return;
        }
        // The caller's spelling of the key replaces the old line, so a write can change the key's
        // case and drop its spacing.
        string line = Key + "=" + Value;
        if (i >= 0)
            lines[i] = line;
        else
        {
            int end;
            int start = FindSection(Section, out end);
            if (start < 0)
            {
                // A blank line goes before a new section only when the last line is not already
                // blank.
                if (lines.Count > 0 && lines[lines.Count - 1].Trim().Length > 0)
                    lines.Add("");
                lines.Add("[" + Section + "]");
                lines.Add(line);
            }
            else
            {
                // After the section's last non-blank line.
                while (end > start + 1 && lines[end - 1].Trim().Length == 0)
                    end--;
                // Given "[A]", "a=1", "", "[B]", end starts at 3, steps back to 2, and "b=2" lands
                // after "a=1", before the blank line.
                lines.Insert(end, line);
            }
        }
        Save();
    }

    public string IniReadValue(string Section, string Key)
    {
        return ReadValue(Section, Key);
    }

    public void IniWriteValue(string Section, string Key, string Value)
    {
        WriteValue(Section, Key, Value);
    }

    public void DeleteKey(string Section, string Key)
    {
        WriteValue(Section, Key, null);
    }

    public string[] EnumerateSections()
    {
        // Names are returned in file order, and a section that appears twice is listed twice.
        Load();
        List<string> names = new List<string>();
        foreach (string line in lines)
        {
            string name = SectionName(line);
            if (name != null)
                names.Add(name);
        }
        return names.ToArray();
    }

    public string[] EnumerateSectionKeys(string Section)
    {
        List<string> keys = new List<string>();
        foreach (IniKey pair in EnumerateSectionArrayList(Section))
            keys.Add(pair.Key);
        return keys.ToArray();
    }

    public List<IniKey> EnumerateSectionArrayList(string Section)
    {
        Load();
        List<IniKey> pairs = new List<IniKey>();
        int end;
        int start = FindSection(Section, out end);
        // Testing start >= 0 in the loop condition makes a missing section give an empty list.
        for (int i = start + 1; start >= 0 && i < end; i++)
        {
            string k, v;
            if (IsKeyLine(lines[i], out k, out v))
                pairs.Add(new IniKey(k, v));
        }
        return pairs;
    }

    public void WriteValueArrayList(string Section, List<IniKey> Keys)
    {
        // Each pair reloads and rewrites the file, so n keys mean n reads and n writes. A pair
        // with a null value deletes that key.
        foreach (IniKey pair in Keys)
            WriteValue(Section, pair.Key, pair.Value);
    }

    public string ReadStringDefault(string Section, string Key, string Default)
    {
        // The default is used only when the key is missing. A key present with an empty value
        // gives "".
        return Find(Section, Key) ?? Default;
    }

    public bool ReadBooleanDefault(string Section, string Key, bool Default)
    {
        string value = ReadValue(Section, Key);
        bool result;
        // "true" in any case, then "1" or "0", are accepted. Anything else, including a missing
        // key read as "", gives the default.
        if (Boolean.TryParse(value, out result))
            return result;
        if (value == "1")
            return true;
        if (value == "0")
            return false;
        return Default;
    }

    public int ReadIntegerDefault(string Section, string Key, int Default)
    {
        int result;
        // Uses invariant culture with a sign and surrounding spaces allowed. "12.5", "0x10" and
        // out-of-range numbers give the default.
        if (Int32.TryParse(ReadValue(Section, Key), NumberStyles.Integer, CultureInfo.InvariantCulture, out result))
            return result;
        return Default;
    }

    public void WriteString(string Section, string Key, string Value)
    {
        // A null value is written as an empty one instead of deleting the key.
        WriteValue(Section, Key, Value ?? "");
    }

    public void WriteBoolean(string Section, string Key, bool Value)
    {
        // Writes the same spellings that ReadBooleanDefault reads back.
        WriteValue(Section, Key, Value ? "True" : "False");
    }

    public void WriteInteger(string Section, string Key, int Value)
    {
        WriteValue(Section, Key, Value.ToString(CultureInfo.InvariantCulture));
    }

    /// <summary>
    /// Writes the file once more; unlike the other writes, a failed write is thrown to the caller.
    /// </summary>
    public void Flush()
    {
        // Reloads first so the file is rewritten exactly as it stands, with any error thrown to
        // the caller.
        Load();
        Save(true);
    }
}
