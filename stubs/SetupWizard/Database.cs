// Stand-in for the setup wizard's (006) Jet database access (Microsoft.Jet.OLEDB.4.0 does not run
// here). It keeps the one change the wizard asks of the games table: renumbering its emulator
// column when emulator slots move. The table is kept as a text file beside the database file,
// "<Data Source>.<table>.txt", one row per line, the emulator slot number first, tab-separated.
using System;
using System.IO;

namespace SetupWizard
{
    public class Database
    {
        private string tableFile;

        public Database(string connectionString, string table)
        {
            string source = connectionString.Substring(connectionString.IndexOf("Data Source=") + "Data Source=".Length).Trim();
            tableFile = source + "." + table + ".txt";
        }

        /// <summary>
        /// Gives every row with emulator src[i] the emulator dest[i], all pairs at once (so swaps
        /// work); pairs holding 0 are ignored.
        /// </summary>
        public void ReplaceEmulator(int[] src, int[] dest)
        {
            if (!File.Exists(tableFile))
                return;
            string[] rows = File.ReadAllLines(tableFile);
            for (int r = 0; r < rows.Length; r++)
            {
                string[] fields = rows[r].Split('\t');
                int i = Array.IndexOf(src, int.Parse(fields[0]));
                if (i >= 0 && src[i] != 0 && dest[i] != 0)
                {
                    fields[0] = dest[i].ToString();
                    rows[r] = string.Join("\t", fields);
                }
            }
            File.WriteAllLines(tableFile, rows);
        }
    }
}
