using System;
using System.Collections.Generic;
using System.IO;

namespace GameEx
{
	/// <summary>The LED animation (LWAX) files the LED events can play.</summary>
	public class LWAXXml
	{
		public string[] GetLWAXFileList(string folder)
		{
			return FileList(folder, "*.xml");
		}

		/// <summary>Sorted names of the matching files in folder; none when it is missing.</summary>
		internal static string[] FileList(string folder, string pattern)
		{
			if (String.IsNullOrEmpty(folder) || !Directory.Exists(folder))
				return new string[0];
			string[] files = Directory.GetFiles(folder, pattern);
			for (int i = 0; i < files.Length; i++)
				files[i] = Path.GetFileName(files[i]);
			Array.Sort(files, StringComparer.OrdinalIgnoreCase);
			return files;
		}
	}

	/// <summary>The .wav samples, named relative to Settings.Folder.Samples.</summary>
	public class Sample
	{
		public bool Enabled;

		public string[] GetSampleFileList(string folder)
		{
			return LWAXXml.FileList(folder, "*.wav");
		}

		public void PlaySound(object context, string fileName)
		{
			try
			{
				SoundOutput.Play(Path.Combine(Settings.Folder.Samples, fileName));
			}
			catch (Exception ex)
			{
				LogFile.WriteEntry("PlaySound", "Sample", ex.Message, ex.StackTrace);
			}
		}
	}

	/// <summary>Texts spoken at random, every Secs seconds.</summary>
	public class RandomSpeech
	{
		public bool Enabled;
		public int Secs = 60;
		public List<string> Items = new List<string>();
	}

	/// <summary>Samples played at random, every Secs seconds.</summary>
	public class RandomSample
	{
		public bool Enabled;
		public int Secs = 60;
		public List<string> Items = new List<string>();
	}
}
