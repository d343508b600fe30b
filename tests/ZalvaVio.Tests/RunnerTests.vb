Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class RunnerTests

  ''' <summary>The plug-in starts (AppStartup.Initialize) in a new drawing and in an opened drawing file.</summary>
  <Fact>
  Public Sub PluginStartsInNewAndOpenedDrawing()
    Dim Dwg As New Drawing
    Dim InFil As String = Path.GetTempFileName
    Dwg.Doc.Database.SaveAs(InFil, DwgVersion.Current)
    For Each Args As String In {"", "--open """ & InFil & """"}
      Dim Out As String = Drawing.RunHost("", Args & " ")
      Assert.Matches("DS> AlreMex ZalvaVio \d+\.\d+ \(\d+bit\) for .* Loaded\.", Out)
      Assert.Contains("DS> Use TPCUI Command to Reload Menus & Ribbon.", Out)
    Next
    File.Delete(InFil)
  End Sub

  ''' <summary>The runner loads the plug-in into an opened drawing file, runs a command by name and saves.</summary>
  <Fact>
  Public Sub RunnerOpensRunsAndSaves()
    Dim Dwg As New Drawing
    Dim InFil As String = Path.GetTempFileName, OutFil As String = Path.GetTempFileName
    Dwg.Doc.Database.SaveAs(InFil, DwgVersion.Current)
    Dim Out As String = Drawing.RunHost("zalvavio.scalexyz" & vbLf & Dwg.LineId.Handle.ToString & vbLf & "0,0" & vbLf & "2" & vbLf & "1" & vbLf & "1" & vbLf,
      "--open """ & InFil & """ --save """ & OutFil & """ ")
    Assert.Contains("DS> X-Scale Factor", Out)
    Dim Db As New Database(False, True)
    Db.ReadDwgFile(OutFil, FileShare.Read, True, "")
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Ln As Line = Tr.GetObject(Db.GetObjectId(False, Dwg.LineId.Handle, 0), OpenMode.ForRead)
      Assert.Equal(20.0, Ln.EndPoint.X, 6)
    End Using
    File.Delete(InFil) : File.Delete(OutFil)
  End Sub

  ''' <summary>The README's start (the runner from its own build folder on 007's ZalvaVio.dll) opens AboutZalvaVio's dialog with the version (read from the screen's window names).</summary>
  <Fact>
  Public Sub ReadmeStartOpensAbout()
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "AppCuiWrn", True) 'the one-time notice is a modal box
    Dim Psi As New Diagnostics.ProcessStartInfo("mono", "stubs/CadHost/Runner/bin/Debug/net48/CadRunner.exe 007_ZalvaVio/src/bin/Debug/net48/ZalvaVio.dll") With {
      .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = Path.GetFullPath(Path.Combine(Drawing.PlgDir, "..", "..", "..", "..", ".."))}
    Psi.EnvironmentVariables("MONO_IOMAP") = "all"
    Dim Dsp As IntPtr = XOpenDisplay(IntPtr.Zero), Seen As List(Of String) = Nothing
    Using P As Diagnostics.Process = Diagnostics.Process.Start(Psi)
      P.StandardInput.Write("AboutZalvaVio" & vbLf) : P.StandardInput.Close()
      Dim Until As Date = Now.AddSeconds(60)
      Do
        Threading.Thread.Sleep(500)
        Seen = WinNames(Dsp, XDefaultRootWindow(Dsp), False)
      Loop Until Seen.Any(Function(n) n.StartsWith("Version ")) OrElse P.HasExited OrElse Now > Until
      If Not P.HasExited Then P.Kill()
      Dim Out As String = P.StandardOutput.ReadToEnd
      XCloseDisplay(Dsp)
      Assert.True(Seen.Any(Function(n) Text.RegularExpressions.Regex.IsMatch(n, "^Version \d+\.\d+")), Out)
    End Using
  End Sub

  ''' <summary>The names of the X windows under W that lie in a window named "About ZalvaVio" (Inside: W lies in one).</summary>
  Private Shared Function WinNames(Dsp As IntPtr, W As IntPtr, Inside As Boolean) As List(Of String)
    Dim Res As New List(Of String), Nam, Rt, Par, Kids As IntPtr, N As Integer
    If XFetchName(Dsp, W, Nam) <> 0 AndAlso Nam <> IntPtr.Zero Then
      Dim S As String = Runtime.InteropServices.Marshal.PtrToStringAnsi(Nam)
      XFree(Nam)
      If Inside Then Res.Add(S)
      Inside = Inside OrElse S = "About ZalvaVio"
    End If
    If XQueryTree(Dsp, W, Rt, Par, Kids, N) = 0 Then Return Res
    For i As Integer = 0 To N - 1
      Res.AddRange(WinNames(Dsp, Runtime.InteropServices.Marshal.ReadIntPtr(Kids, i * IntPtr.Size), Inside))
    Next
    If Kids <> IntPtr.Zero Then XFree(Kids)
    Return Res
  End Function
  Private Declare Function XOpenDisplay Lib "libX11" (Name As IntPtr) As IntPtr
  Private Declare Function XCloseDisplay Lib "libX11" (Dsp As IntPtr) As Integer
  Private Declare Function XDefaultRootWindow Lib "libX11" (Dsp As IntPtr) As IntPtr
  Private Declare Function XQueryTree Lib "libX11" (Dsp As IntPtr, W As IntPtr, ByRef Rt As IntPtr, ByRef Par As IntPtr, ByRef Kids As IntPtr, ByRef N As Integer) As Integer
  Private Declare Function XFetchName Lib "libX11" (Dsp As IntPtr, W As IntPtr, ByRef Nam As IntPtr) As Integer
  Private Declare Function XFree Lib "libX11" (P As IntPtr) As Integer
End Class
