' CAD host stand-in: the host's help call. The stand-in has no help viewer: it shows
' a help file as it shows an alert, on the command line, naming the file it opened; a missing file
' is reported there instead.
Namespace Bricscad.ApplicationServices
  Partial Public NotInheritable Class Application
    ''' <summary>Opens a help file (a page of the plug-in's help).</summary>
    Public Shared Sub ShowHelp(helpFile As String)
      Console.Out.WriteLine()
      If Not IO.File.Exists(helpFile) Then
        Console.Out.WriteLine("Unable to open help file: " & helpFile)
        Return
      End If
      Console.Out.WriteLine("Help: " & IO.Path.GetFullPath(helpFile))
    End Sub
  End Class
End Namespace
