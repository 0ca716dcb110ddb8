using System;
using System.Text.RegularExpressions;

/// <summary>
/// Lenient conversions shared by the plugins and the setup wizard (global namespace, so it is found
/// before System.Convert).
/// </summary>
public static class Convert
{
    /// <summary>Never throws: "", null and non-numbers give 0.</summary>
    public static int StrToInt(string value)
    {
        int result;
        if (value != null && Int32.TryParse(value.Trim(), out result))
            return result;
        return 0;
    }

    /// <summary>"True" in any case gives true; anything else false.</summary>
    public static bool StrToBool(string value)
    {
        bool result;
        return value != null && Boolean.TryParse(value.Trim(), out result) && result;
    }

    /// <summary>Drops every "(...)" and "[...]" part and trims: "Emulator Setup (x)" gives "Emulator Setup".</summary>
    public static string RemoveBrackets(string value)
    {
        if (value == null)
            return "";
        return Regex.Replace(value, @"\([^)]*\)|\[[^\]]*\]", "").Trim();
    }

    public static int ToInt32(string value)
    {
        return System.Convert.ToInt32(value);
    }

    public static int ToInt32(long value)
    {
        return System.Convert.ToInt32(value);
    }
}
