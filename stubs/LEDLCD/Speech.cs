// Stand-in for the speech engine (text-to-speech voices). No engine can be had here: it keeps
// the voice, rate and volume it is given and the texts it was asked to speak, and prints them.
using System;
using System.Collections.Generic;

namespace GameEx
{
	public partial class Speech
	{
		public bool Enabled = false;
		public string Voice = "Default";
		public int Rate = 0;		// -10 to 10
		public int Volume = 100;	// 0 to 100
		public readonly List<string> Spoken = new List<string>();

		public string[] GetVoices()
		{
			return new string[] { "Default" };
		}

		public void Speak(object context, string text)
		{
			Spoken.Add(text);
			Console.WriteLine("Speech ({0}, rate {1}, volume {2}): {3}", Voice, Rate, Volume, text);
		}
	}
}
