/*
 * Downloads cover art for one item into a folder. For music it tries three search keywords in
 * turn, and for DVDs it tries one. Each attempt pairs an ImageSearch, which picks the keyword,
 * with an ImageDownloader, which saves the image under the given file name. An exception from any
 * attempt means that attempt failed. Outcomes are tallied in static counters that every instance
 * shares.
 */
using System.Net.Sockets;

namespace ArtDownloader
{
	public class Class1
	{
		private static string m_searchFolder;
		private static string m_fileName;
		/// <summary>
		/// Static, so it is shared by every Class1 instance; it goes up only after DownloadImage
		/// returns without throwing.
		/// </summary>
		private static int m_SuccessCount;
		/// <summary>
		/// Incremented only when all three keyword kinds fail in DownloadArt; DownloadDVDArt never
		/// changes it.
		/// </summary>
		private static int m_FailCount;
		private static int m_ScanCount;
		private static int m_BadFiles;

		private static string FileName
		{
			get{return m_fileName;}
			set{m_fileName = value;}
		}

		private static string SearchFolder
		{
			get{return m_searchFolder;}
			set{m_searchFolder = value;}
		}

		/// <summary>
		/// Tries the AlbumArtist keyword first, then Album, then Artist, and stops at the first
		/// download that does not throw. Any exception moves on to the next kind, including service
		/// errors and the downloader's no-valid-image error.
		/// </summary>
		public void DownloadArt(string folder, string filename, string Album, string AlbumArtist, string Artist)
		{
			ImageSearch searcher = new ImageSearch(Album, AlbumArtist, Artist, "albumartist");
			ImageDownloader downloader = new ImageDownloader(folder, searcher, filename);

			try
			{
				downloader.DownloadImage(m_SuccessCount.ToString());
				m_SuccessCount++;
			}
			catch
			{
				//now try the album name
				ImageSearch searcher1 = new ImageSearch(Album, AlbumArtist, Artist, "album");
				ImageDownloader downloader1 = new ImageDownloader(folder, searcher1, filename);
				
				try
				{
					downloader1.DownloadImage(m_SuccessCount.ToString());
					m_SuccessCount++;
				}
				catch
				{
					//now try just the artist
					ImageSearch searcher2 = new ImageSearch(Album, AlbumArtist, Artist, "artist");
					ImageDownloader downloader2 = new ImageDownloader(folder, searcher2, filename);
					
					try
					{
						downloader2.DownloadImage(m_SuccessCount.ToString());
						m_SuccessCount++;
					}
					catch
					{
						m_FailCount++;
					}

				}
			}
		}

		/// <summary>
		/// Makes a single "dvd" attempt, which searches by AlbumArtist; a failure is swallowed
		/// without being counted.
		/// </summary>
		public void DownloadDVDArt(string folder, string filename, string Album, string AlbumArtist, string Artist)
		{
			try
			{
				ImageSearch searcher = new ImageSearch(Album, AlbumArtist, Artist, "dvd");
				ImageDownloader downloader = new ImageDownloader(folder, searcher, filename);

				downloader.DownloadImage(m_SuccessCount.ToString());
				m_SuccessCount++;
			}
			catch
			{
			}
		}
	}
}
