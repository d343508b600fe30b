' The CAD host stand-in's runner: mono CadRunner.exe [--open drawing] [--save drawing] Plugin.dll
' Opens the named drawing (else a new one), loads the plug-in (its Initialize runs), runs each
' command line of standard input by its <CommandMethod> name (a command's prompts read the lines
' that follow), then calls Terminate and saves the drawing if asked.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices

Module Program
  ''' <summary>
  ''' The host is a native program: a plug-in sees no managed entry assembly, so My.Application.Info
  ''' names the plug-in itself. The runner gives it the same by running the session in a domain of its own.
  ''' </summary>
  Function Main(args() As String) As Integer
    Dim Dom As AppDomain = AppDomain.CreateDomain("CadHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
    Dim Ses As Session = CType(Dom.CreateInstanceAndUnwrap(GetType(Session).Assembly.FullName, GetType(Session).FullName), Session)
    Return Ses.Run(args)
  End Function
End Module

Public Class Session
  Inherits MarshalByRefObject
  Public Function Run(args() As String) As Integer
    Dim openFile As String = Nothing, saveFile As String = Nothing, plugin As String = Nothing
    Dim i As Integer = 0
    While i < args.Length
      Select Case args(i)
        Case "--open" : i += 1 : openFile = args(i)
        Case "--save" : i += 1 : saveFile = args(i)
        Case Else : plugin = args(i)
      End Select
      i += 1
    End While
    If plugin Is Nothing Then
      Console.Error.WriteLine("usage: CadRunner.exe [--open drawing] [--save drawing] Plugin.dll")
      Return 2
    End If
    Dim doc As Document
    If openFile IsNot Nothing Then
      doc = Application.DocumentManager.Open(openFile)
    Else
      doc = Application.DocumentManager.Add("")
    End If
    Console.Out.WriteLine("Drawing: " & doc.Name)
    ' As a host does, the plug-in's own assemblies (those beside it) load from its folder.
    Dim plgDir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(plugin))
    ' As a host's own folder is, the plug-in's folder is on the search path of the programs that it starts.
    Environment.SetEnvironmentVariable("PATH", plgDir & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    AddHandler AppDomain.CurrentDomain.AssemblyResolve,
      Function(s, e)
        Dim fil As String = IO.Path.Combine(plgDir, New Reflection.AssemblyName(e.Name).Name & ".dll")
        Return If(IO.File.Exists(fil), Reflection.Assembly.LoadFrom(fil), Nothing)
      End Function
    CadHost.Host.LoadExtension(plugin)
    CadHost.Host.Run()
    CadHost.Host.Terminate()
    If saveFile IsNot Nothing Then
      doc.Database.SaveAs(IO.Path.GetFullPath(saveFile), DwgVersion.Current)
      Console.Out.WriteLine("Saved: " & IO.Path.GetFullPath(saveFile))
    End If
    Return 0
  End Function
End Class
