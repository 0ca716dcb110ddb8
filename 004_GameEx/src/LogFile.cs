using System;
using System.IO;

namespace GameEx
{
	/// <summary>
	/// The plugin's log: one time-stamped line per entry, appended to Settings.File.Log.
	/// </summary>
	public static class LogFile
	{
		public static void WriteEntry(string method, string location, string message, string stackTrace)
		{
			try
			{
				File.AppendAllText(Settings.File.Log, String.Format("{0:yyyy-MM-dd HH:mm:ss} {1} ({2}): {3}{4}{5}{4}",
					DateTime.Now, method, location, message, Environment.NewLine, stackTrace));
			}
			catch { }
		}
	}
}
