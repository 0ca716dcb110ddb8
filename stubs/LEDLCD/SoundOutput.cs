// Stand-in for the sound output that plays the .wav samples. No sound device can be had here:
// it checks that the file is there, keeps the path of every file it was asked to play and prints it.
using System;
using System.Collections.Generic;
using System.IO;

namespace GameEx
{
	public static partial class SoundOutput
	{
		public static readonly List<string> Played = new List<string>();

		public static void Play(string fileName)
		{
			if (!File.Exists(fileName))
				throw new FileNotFoundException("Sound file not found.", fileName);
			Played.Add(fileName);
			Console.WriteLine("Sound: " + fileName);
		}
	}
}
