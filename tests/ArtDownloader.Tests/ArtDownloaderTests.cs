/*
 * Runs Class1's art downloads against a local HTTP server that answers from catalog.xml in the
 * test's output folder, comparing each saved file byte for byte with the expected image in
 * images/. The constructor starts that server once on a free loopback port and points the SOAP
 * proxy's URL setting in the test runner's .config at it. Later instances skip that setup through
 * the static started flag.
 */
using System;
using System.Configuration;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using ArtDownloader;
using ArtDownloader.com.amazon.soap;
using Xunit;

/// <summary>
/// Class1's downloads against the art-service stand-in (catalog.xml in the test's bin/), started once
/// on a free 127.0.0.1 port; the setting the SOAP proxy reads in the host's .config (here the test
/// runner's) points at it.
/// </summary>
public class ArtDownloaderTests
{
	/// <summary>
	/// The test output folder, holding catalog.xml, images/ and the out/ folders the tests write.
	/// </summary>
	static readonly string Folder = AppDomain.CurrentDomain.BaseDirectory;
	static bool started;

	/// <summary>
	/// xUnit builds a new instance for each test, so the static flag keeps the server start and
	/// config change to the first one.
	/// </summary>
	public ArtDownloaderTests()
	{
		if (started)
			return;
		// Binding port 0 lets the system pick a free port, which is read back and released for the
		// server to take.
		TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
		probe.Start();
		int port = ((IPEndPoint)probe.LocalEndpoint).Port;
		probe.Stop();
		new ArtServer.Server(Folder, port).Start();
		Configuration config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
		// Removed first, so the saved file holds only this URL for the key.
		config.AppSettings.Settings.Remove("ArtDownloader.com.amazon.soap.AmazonSearchService");
		config.AppSettings.Settings.Add("ArtDownloader.com.amazon.soap.AmazonSearchService", "http://127.0.0.1:" + port + "/onca/soap3");
		config.Save();
		// Mono's RefreshSection re-reads nothing: drop its cached configuration so the next read loads the file.
		object system = typeof(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
		system.GetType().GetField("cfg", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(system, null);
		started = true;
	}

	static string OutFolder(string name)
	{
		// Each test writes into its own emptied folder under out/.
		string path = Path.Combine(Folder, "out", name);
		if (Directory.Exists(path))
			Directory.Delete(path, true);
		Directory.CreateDirectory(path);
		return path;
	}

	static byte[] Image(string name)
	{
		return File.ReadAllBytes(Path.Combine(Folder, "images", name));
	}

	[Fact]
	public void DownloadArt_AlbumArtistUnknown_SavesAlbumsLargeImage()
	{
		string outFolder = OutFolder("DownloadArt");

		new Class1().DownloadArt(outFolder, "cover.png", "Harbour Songs", "Nobody Known", "Paper Kites Band");

		// The album is found although its album artist is unknown, and its large image is saved
		// unchanged.
		Assert.Equal(Image("B000HARBOR-L.png"), File.ReadAllBytes(Path.Combine(outFolder, "cover.png")));
	}

	[Fact]
	public void DownloadDVDArt_SearchesDvdsByAlbumArtist()
	{
		string outFolder = OutFolder("DownloadDVDArt");

		new Class1().DownloadDVDArt(outFolder, "dvd.png", "Harbour Songs", "Northern Lights", "Quiet Ones");

		Assert.Equal(Image("B000NLLIVE-L.png"), File.ReadAllBytes(Path.Combine(outFolder, "dvd.png")));
	}

	[Fact]
	public void DownloadArt_FallsBackToArtistAndSmallerImage_AndLeavesNoTooSmallFile()
	{
		string outFolder = OutFolder("SizeRule");

		// Unknown Album is not found, so the artist's product gives the medium image; for Tiny
		// Sleeves no file may be left behind.
		new Class1().DownloadArt(outFolder, "medium.png", "Unknown Album", "Nobody Known", "Paper Kites Band");
		new Class1().DownloadArt(outFolder, "tiny.png", "Tiny Sleeves", "Quiet Ones", "Quiet Ones");

		Assert.Equal(Image("B000SMALLH-M.png"), File.ReadAllBytes(Path.Combine(outFolder, "medium.png")));
		Assert.False(File.Exists(Path.Combine(outFolder, "tiny.png")));
	}

	[Fact]
	public void ImageSearch_ResultWithoutAnImageSize_GivesNull()
	{
		ImageSearch searcher = new ImageSearch("Album", "Album Artist", "Artist", "album");
		// Details carry only a medium URL; m_Info is set by reflection so the properties are read
		// without any search.
		ProductInfo info = new ProductInfo { Details = new[] { new Details { ImageUrlMedium = "medium" } } };
		typeof(ImageSearch).GetField("m_Info", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(searcher, info);

		// A size with no URL gives null, not an empty string.
		Assert.Null(searcher.LargeImage);
		Assert.Equal("medium", searcher.MediumImage);
		Assert.Null(searcher.SmallImage);
	}
}
