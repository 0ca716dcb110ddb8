/*
 * Builds an Amazon SOAP keyword request from one of the three tag values, chosen by type. The
 * request is run lazily the first time an image URL is read. Once the result is non-null it is
 * cached, and each URL is cached once it is non-null. All URLs come from the first entry in the
 * result's Details.
 */
using System;
using System.Web;
using System.Net.Sockets;
using ArtDownloader.com.amazon.soap;

namespace ArtDownloader
{
	public class ImageSearch
	{
		private string m_LargeImage;
		private string m_MediumImage;
		private string m_SmallImage;
		private ProductInfo m_Info;
		private AmazonSearchService m_SearchService = new AmazonSearchService();
		private KeywordRequest m_Request = new KeywordRequest();

		/// <summary>
		/// "albumartist" and "dvd" both search by AlbumArtist, "album" by Album and "artist" by
		/// Artist; any other value leaves the keyword unset. The else belongs only to the dvd test,
		/// so every type other than "dvd" gets the mode "Popular Music".
		/// </summary>
		public ImageSearch(string Album, string AlbumArtist, string Artist, string type)
		{
			Request.devtag = "YOUR_DEVTAG";
			if(type == "albumartist")
			{
				Request.keyword = AlbumArtist;
			}
			if(type == "album")
			{
				Request.keyword = Album;
			}
			if(type == "artist")
			{
				Request.keyword = Artist;
			}
			if(type == "dvd")
			{
				Request.keyword = AlbumArtist;
				Request.mode = "dvd";
			}

			else
			{
				Request.mode = "Popular Music";
			}

			Request.type = "lite";
		}

		/// <summary>
		/// Calls the search service only while no result is cached. Any exception is thrown on to
		/// the caller, which in DownloadImage means it propagates out of the download.
		/// </summary>
		private ProductInfo Info
		{
			get
			{
				if(m_Info != null)
				{
					return m_Info;
				}

				try
				{
					Info = Searcher.KeywordSearchRequest(Request);
					return Info;
				}
				catch(Exception anyError)
				{
					throw anyError;
				}
			}

			set{m_Info = value;}
		}

		private KeywordRequest Request
		{
			get{return m_Request;}
			set{m_Request = value;}
		}

		private AmazonSearchService Searcher
		{
			get{return m_SearchService;}
			set{m_SearchService = value;}
		}



		/// <summary>
		/// If Details has no entries, indexing it throws, and the caller counts that as a failed
		/// attempt. A null URL is not cached, so it is read again on the next access.
		/// </summary>
		public string LargeImage
		{
			get
			{
				if(m_LargeImage == null)
				{
					m_LargeImage = Info.Details[0].ImageUrlLarge;
					return m_LargeImage;
				}
				return m_LargeImage;
			}
		}
		public string MediumImage
		{
			get
			{
				if(m_MediumImage == null)
				{
					m_MediumImage = Info.Details[0].ImageUrlMedium;
					return m_MediumImage;
				}
				return m_MediumImage;
			}
		}
		public string SmallImage
		{
			get
			{
				if(m_SmallImage == null)
				{
					m_SmallImage = Info.Details[0].ImageUrlSmall;
					return m_SmallImage;
				}
				return m_SmallImage;
			}
		}
	}
}
