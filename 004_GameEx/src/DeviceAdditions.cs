// Part of the stand-in for the LED attract animations (stubs/LEDLCD/LEDAttract.cs): playing one
// LWAX animation file for an LED event. The drawing engine is not here: it keeps the board
// ("<All>", "LEDWiz" or "PACDrive") and the file it was asked to play.
namespace GameEx
{
	public partial class LEDAttract
	{
		public string LWAXDevice;
		public string LWAXFile;

		public void PlayLWAX(string device, string fileName)
		{
			LWAXDevice = device;
			LWAXFile = fileName;
			System.Console.WriteLine("LWAX {0}: play {1}", device, fileName);
		}
	}
}
