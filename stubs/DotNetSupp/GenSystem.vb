' Stand-in for the maker's support library DotNetSupp (not to be had): GenSystem, the process,
' file and path helpers that ZalvaVio calls. Relative paths are written with "\" as drawings keep
' them, and either "\" or "/" is read.
Imports System.IO
Imports System.Windows.Forms

Public Module GenSystem

    ''' <summary>
    ''' Lets the window messages waiting in the queue run, so a long loop keeps the screen drawn.
    ''' </summary>
    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Swaps two values: SwapWith(A, B) leaves A with B's value and B with A's.
    ''' </summary>
    Public Sub SwapWith(Of T)(ByRef Val1 As T, ByRef Val2 As T)
        Dim Tmp As T = Val1
        Val1 = Val2
        Val2 = Tmp
    End Sub

    ''' <summary>
    ''' Copies the file beside itself with the extension ".bak" before it is replaced. Overwrite
    ''' replaces an older backup; without it an older backup stays and the copy gets a time key
    ''' in its name. A missing file is left alone.
    ''' </summary>
    Public Sub BackupFile(ByVal FileName As String, ByVal Overwrite As Boolean)
        If Not File.Exists(FileName) Then Exit Sub
        Dim BakNam As String = Path.ChangeExtension(FileName, ".bak")
        If File.Exists(BakNam) AndAlso Not Overwrite Then
            BakNam = Path.ChangeExtension(FileName, "." & GenDateTime.DateTimeKey(Nothing) & ".bak")
        End If
        File.Copy(FileName, BakNam, True)
    End Sub

    ''' <summary>
    ''' True when another program holds the file open, so that it cannot be opened alone.
    ''' A missing file is not in use.
    ''' </summary>
    Public Function FileInUse(ByVal FileName As String) As Boolean
        If Not File.Exists(FileName) Then Return False
        Try
            Using Fs As New FileStream(FileName, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            Return False
        Catch ex As IOException
            Return True
        Catch ex As UnauthorizedAccessException
            Return True
        End Try
    End Function

    ''' <summary>
    ''' A file dialog filter from descriptions that end in their pattern:
    ''' {"Slide Files (*.sld)"} gives "Slide Files (*.sld)|*.sld". Several patterns may stand in one
    ''' pair of brackets, separated by ";" or ",".
    ''' </summary>
    Public Function ExtFilters(ByVal Filters As IEnumerable(Of String)) As String
        Dim Res As New List(Of String)
        For Each Flt As String In Filters
            Dim Beg As Integer = Flt.LastIndexOf("("c)
            Dim Fin As Integer = Flt.LastIndexOf(")"c)
            Dim Pat As String = "*.*"
            If Beg >= 0 AndAlso Fin > Beg Then Pat = Flt.Substring(Beg + 1, Fin - Beg - 1).Replace(",", ";").Replace(" ", "")
            Res.Add(Flt & "|" & Pat)
        Next
        Return String.Join("|", Res)
    End Function

    ''' <summary>
    ''' True for a path that names no root: ".\a.dwg", "..\x\a.dwg" or "a.dwg"; False for "C:\a.dwg",
    ''' "\\server\a.dwg", "/home/a.dwg" or an address such as "http://host/a".
    ''' </summary>
    Public Function IsRelativeName(ByVal FileName As String) As Boolean
        If String.IsNullOrWhiteSpace(FileName) Then Return False
        Dim Nam As String = FileName.Trim
        If Nam.StartsWith(".") Then Return True
        If Nam.StartsWith("\") OrElse Nam.StartsWith("/") Then Return False
        If Nam.Length >= 2 AndAlso Nam(1) = ":"c Then Return False
        If Nam.Contains("://") Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The target's path as seen from the folder of the base file: base "C:\P\a.dwg" and target
    ''' "C:\P\img\b.png" give ".\img\b.png", target "C:\Q\b.png" gives "..\Q\b.png". On another
    ''' drive the full target path is returned.
    ''' </summary>
    Public Function GetRelativePath(ByVal BaseFile As String, ByVal TargetFile As String) As String
        Dim BasPrt As List(Of String) = PathParts(Path.GetDirectoryName(Path.GetFullPath(Unify(BaseFile))))
        Dim TgtPrt As List(Of String) = PathParts(Path.GetFullPath(Unify(TargetFile)))
        If BasPrt.Count = 0 OrElse TgtPrt.Count = 0 OrElse Not String.Equals(BasPrt(0), TgtPrt(0), StringComparison.OrdinalIgnoreCase) Then
            Return TargetFile
        End If
        Dim Com As Integer = 0
        Do While Com < BasPrt.Count AndAlso Com < TgtPrt.Count - 1 AndAlso
                 String.Equals(BasPrt(Com), TgtPrt(Com), StringComparison.OrdinalIgnoreCase)
            Com += 1
        Loop
        Dim Res As New List(Of String)
        If Com = BasPrt.Count Then
            Res.Add(".")
        Else
            For I As Integer = Com To BasPrt.Count - 1
                Res.Add("..")
            Next
        End If
        For I As Integer = Com To TgtPrt.Count - 1
            Res.Add(TgtPrt(I))
        Next
        Return String.Join("\", Res)
    End Function

    ''' <summary>
    ''' The full path of a relative name, taken from the folder of the base file: base
    ''' "C:\P\a.dwg" and "..\Q\b.png" give "C:\Q\b.png" (in this system's own form).
    ''' </summary>
    Public Function GetRelativeRev(ByVal BaseFile As String, ByVal RelativeName As String) As String
        Dim BasDir As String = Path.GetDirectoryName(Path.GetFullPath(Unify(BaseFile)))
        Return Path.GetFullPath(Path.Combine(BasDir, Unify(RelativeName)))
    End Function

    ' A path with either separator in this system's own form.
    Private Function Unify(ByVal PathName As String) As String
        Return PathName.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
    End Function

    ' The parts of a full path, its root ("C:" or "") first.
    Private Function PathParts(ByVal FullPath As String) As List(Of String)
        Dim Res As New List(Of String)(FullPath.Split(New Char() {"\"c, "/"c}))
        If Res.Count > 1 AndAlso Res(Res.Count - 1) = "" Then Res.RemoveAt(Res.Count - 1)
        Return Res
    End Function

End Module
