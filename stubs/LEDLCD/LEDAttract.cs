// Stand-in for the LED attract animations (LWAX, demo, audio and plasma patterns), whose
// drawing engine is not here. The switching is real: every ChangeAttract seconds it picks one of
// the enabled kinds at random; it keeps (and prints) the kind it would be showing.
using System;
using System.Collections.Generic;
using System.Threading;

namespace GameEx
{
	public partial class LEDAttract
	{
		public bool Running;
		public string CurrentAttract;

		int changeSecs = 10;
		readonly List<string> kinds = new List<string>();
		readonly Random random = new Random();
		Timer timer;

		public void SetOptions()
		{
			changeSecs = Settings.AttractMode.ChangeAttract;
			kinds.Clear();
			if (Settings.AttractMode.LWAXAttract) kinds.Add("LWAX");
			if (Settings.AttractMode.DemoAttract) kinds.Add("Demo");
			if (Settings.AttractMode.AudioAttract) kinds.Add("Audio");
			if (Settings.AttractMode.PlasmaAttract) kinds.Add("Plasma");
		}

		public void StartAttractRandom()
		{
			StopAttractRandom();
			Running = true;
			Console.WriteLine("Attract: start, change every {0} s", changeSecs);
			timer = new Timer(ChangeAttract, null, 0, changeSecs * 1000);
		}

		public void StopAttractRandom()
		{
			if (timer != null)
				timer.Dispose();
			timer = null;
			lock (kinds)
			{
				Running = false;
				CurrentAttract = null;
			}
		}

		void ChangeAttract(object state)
		{
			lock (kinds)
				if (Running)
				{
					CurrentAttract = kinds.Count == 0 ? null : kinds[random.Next(kinds.Count)];
					Console.WriteLine("Attract: " + (CurrentAttract ?? "none"));
				}
		}

		// Playing one LWAX animation file for an LED event: it keeps the board ("<All>", "LEDWiz"
		// or "PACDrive") and the file it was asked to play.
		public string LWAXDevice;
		public string LWAXFile;

		public void PlayLWAX(string device, string fileName)
		{
			LWAXDevice = device;
			LWAXFile = fileName;
			Console.WriteLine("LWAX {0}: play {1}", device, fileName);
		}
	}
}
