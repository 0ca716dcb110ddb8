' Example caller of DArt (002_Amazon/src/App.vbproj). Its DArtExample.exe.config points the
' client at the art-service stand-in (stubs/ArtServer) on 127.0.0.1.
' Usage: DArtExample.exe SearchIndex FilePath Title Artist
Module Program

    Sub Main(ByVal args As String())
        If args.Length <> 4 Then
            Console.WriteLine("Usage: DArtExample.exe SearchIndex FilePath Title Artist")
            Return
        End If
        Dim art As New Amazon.ECS.Samples.DArt()
        art.DownloadArt(args(0), args(1), args(2), args(3))
        If IO.File.Exists(args(1)) Then
            Console.WriteLine("Saved " & args(1) & " (" & New IO.FileInfo(args(1)).Length & " bytes)")
        Else
            Console.WriteLine("No image saved")
        End If
    End Sub

End Module
