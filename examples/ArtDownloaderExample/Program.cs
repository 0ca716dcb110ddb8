// Example caller of ArtDownloader (002_Amazon/src/ArtDownloader). Its ArtDownloaderExample.exe.config
// points the SOAP proxy at the art-service stand-in (stubs/ArtServer) on 127.0.0.1.
// Usage: ArtDownloaderExample.exe music|dvd Folder FileName Album AlbumArtist Artist
using System;
using System.IO;

class Program
{
	static void Main(string[] args)
	{
		if (args.Length != 6)
		{
			Console.WriteLine("Usage: ArtDownloaderExample.exe music|dvd Folder FileName Album AlbumArtist Artist");
			return;
		}
		ArtDownloader.Class1 downloader = new ArtDownloader.Class1();
		if (args[0] == "dvd")
			downloader.DownloadDVDArt(args[1], args[2], args[3], args[4], args[5]);
		else
			downloader.DownloadArt(args[1], args[2], args[3], args[4], args[5]);
		string file = Path.Combine(args[1], args[2]);
		Console.WriteLine(File.Exists(file) ? "Saved " + file + " (" + new FileInfo(file).Length + " bytes)" : "No image saved");
	}
}
