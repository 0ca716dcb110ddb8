namespace AdvancedConfigEditor
{
    public static class Convert
    {
        /// <summary>
        /// Never throws: null, "" and non-numbers give 0, which the lists show as an empty cell.
        /// </summary>
        public static int StrToInt(string value)
        {
            int result;

            if (value != null && int.TryParse(value.Trim(), out result))
                return result;

            return 0;
        }
    }
}
