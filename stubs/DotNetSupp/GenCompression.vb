' Stand-in for the maker's support library DotNetSupp (not to be had): GenCompression, the zip
' archive helpers that ZalvaVio calls, through System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

Public Module GenCompression

    ''' <summary>
    ''' Packs every file of the folder and its subfolders into the archive, replacing an archive
    ''' of that name.
    ''' </summary>
    Public Sub CompressZip(ByVal SourceDir As String, ByVal ZipFileName As String)
        If File.Exists(ZipFileName) Then File.Delete(ZipFileName)
        ZipFile.CreateFromDirectory(SourceDir, ZipFileName, CompressionLevel.Optimal, False)
    End Sub

    ''' <summary>
    ''' Unpacks the archive into the folder, making subfolders as needed and replacing files of the
    ''' same name.
    ''' </summary>
    Public Sub DecompressZip(ByVal ZipFileName As String, ByVal TargetDir As String)
        Directory.CreateDirectory(TargetDir)
        Dim RootDir As String = Path.GetFullPath(TargetDir)
        Using Arc As ZipArchive = ZipFile.OpenRead(ZipFileName)
            For Each Ent As ZipArchiveEntry In Arc.Entries
                Dim EntNam As String = Ent.FullName.Replace("\"c, "/"c).Replace("/"c, Path.DirectorySeparatorChar)
                Dim OutNam As String = Path.GetFullPath(Path.Combine(RootDir, EntNam))
                ' An entry that would land outside the folder ("..\x") is not written.
                If Not OutNam.StartsWith(RootDir, StringComparison.OrdinalIgnoreCase) Then Continue For
                If Ent.Name = "" Then
                    Directory.CreateDirectory(OutNam)
                Else
                    Directory.CreateDirectory(Path.GetDirectoryName(OutNam))
                    Ent.ExtractToFile(OutNam, True)
                End If
            Next
        End Using
    End Sub

End Module
