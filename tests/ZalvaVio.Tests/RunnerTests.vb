Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class RunnerTests

  ''' <summary>Job 1: the plug-in starts (AppStartup.Initialize) in a new drawing and in an opened drawing file.</summary>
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

  ''' <summary>Job 1 (host part): the runner loads the plug-in into an opened drawing file, runs a command by name and saves.</summary>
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
End Class
