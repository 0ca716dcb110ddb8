// Stand-in for the DvdCore library's DvdEngine (closed Windows DVD playback library), with only the
// members the setup wizard (006) calls: the count and names of the installed DVD video/sub-picture
// decoders. No such decoder can be found here; the list holds the decoders a test installs.
using System.Collections.Generic;

namespace DvdCore
{
    public class DvdEngine
    {
        /// <summary>The installed decoders (none here unless a test adds some).</summary>
        public static List<string> Decoders = new List<string>();

        public int GetVideoSPDecoderCount()
        {
            return Decoders.Count;
        }

        public string GetVideoSPDecoderName(int index)
        {
            return Decoders[index];
        }
    }
}
