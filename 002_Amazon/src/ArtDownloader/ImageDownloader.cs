/*
 * Saves the image that an ImageSearch found to SavePath plus FileName. It falls back from the
 * large to the medium to the small image URL while the saved file is under 2048 bytes. Every
 * download writes to the same path, so each one overwrites the last. The search itself runs lazily
 * when the first URL is read, so search errors also come out of DownloadImage.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.IO;

namespace ArtDownloader
{
	/// <summary>
	/// Summary description for ImageDownloader.
	/// </summary>
	public class ImageDownloader
	{
		private ImageSearch m_SearchResults;
		private string m_DirectoryPath;
		private string m_ImageFileName;
		private bool m_LocalImageExists;
		private WebClient m_ImageDownloader = new WebClient();

		public ImageDownloader(string savePath, ImageSearch searchResults, string fileName)
		{
			// A backslash is appended so that SavePath + FileName forms a Windows-style file path.
			SavePath = savePath + "\\";
			SearchResults = searchResults;
			FileName = fileName;
		}
		public bool LocalImageExists
		{
			get{return m_LocalImageExists;}
		}
		private string SavePath
		{
			get{return m_DirectoryPath;}
			set{m_DirectoryPath = value;}
		}
		private ImageSearch SearchResults
		{
			get{return m_SearchResults;}
			set{m_SearchResults = value;}
		}
		private string FileName
		{
			get{return m_ImageFileName;}
			set{m_ImageFileName = value;}
		}
		private WebClient Downloader
		{
			get{return m_ImageDownloader;}
		}

		/// <summary>
		/// Treats any file shorter than 2048 bytes as not a usable image. It reads the file on disk
		/// each time, so it reflects the most recent download.
		/// </summary>
		private bool IsCorrupt
		{
			get
			{
				FileInfo currentFile = new FileInfo(SavePath + FileName);
				if(currentFile.Length < 2048)
				{
					return true;
				}

				return false;
			}
		}

		/// <summary>
		/// The large URL is read first, which triggers the search. For example, if the large file
		/// is 800 bytes and the medium file is 5000 bytes, the medium file is kept and the small
		/// image is never fetched.
		/// </summary>
		public void DownloadImage(string successCount)
		{
			Downloader.DownloadFile(SearchResults.LargeImage, SavePath + FileName);
			if(IsCorrupt)
			{
				Downloader.DownloadFile(SearchResults.MediumImage, SavePath + FileName);
			}
			if(IsCorrupt)
			{
				Downloader.DownloadFile(SearchResults.SmallImage, SavePath + FileName);
			}
			// The undersized file is deleted before throwing, so no bad file stays at the path
			// that the caller's next attempt will reuse.
			if(IsCorrupt)
			{
				File.Delete(SavePath + FileName);
				throw new Exception("Amazon does not have a valid image file.");
			}
		}
	}
}
