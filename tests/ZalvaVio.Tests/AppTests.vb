Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports ZalvaVio

''' <summary>The plug-in's start: AppCommands' commands and lisp functions found by name from the runner, as the host finds them.</summary>
Public Class AppTests
  Private Const GatMsg As String = "DS> No ZalvaVio licence found"

  ''' <summary>
  ''' TESTTP, TPCLEAR, SupShoHlp and the open lisp functions run from the runner by name (the plain start loads the shipped
  ''' menu file; help pages open through the host's help call, a missing one is reported); dstp_isvalid and
  ''' one gated command of each area (palette commands among them) stop at the licence gate.
  ''' </summary>
  <Fact>
  Public Sub RunnerReachesCommandsAndLispFunctions()
    Dim Gated() As String = {"AnnAliSeg", "DimObjJoi", "MtxModCmd", "BlkAttAcq", "CnvLeaMle", "DrwArcCmp", "DisFltDwg", "DwgBakAll", "ExpGraFil", "HatBufOfs",
      "ImgAliFlt", "ImpPdfFil", "InqAreTwo", "LyoBatPrc", "LayLitObj", "GenAidDel", "ObjAliStk", "PthBrkOpt", "PlnClsChk", "SolConHul", "SurBrkObj", "TblCnvAtt", "XrfAttMul", "AnnKeyNot"}
    Dim HlpDir As String = Path.Combine(Drawing.PlgDir, "Help")
    Directory.CreateDirectory(HlpDir)
    File.WriteAllText(Path.Combine(HlpDir, "index.htm"), "<html><title>ZalvaVio</title></html>")
    Dim Out As String = Drawing.RunHost(String.Join(vbLf, {"TESTTP", "TPCLEAR", "SupShoHlp", "(dstp_loaded)", "(dstp_echoline ""hello there"")", "(dstp_echoline 42)",
      "(dstp_showhelp ""layers.htm"")", "(dstp_getfonts)", "(dstp_isvalid)"}.Concat(Gated)) & vbLf)
    Directory.Delete(HlpDir, True)
    Assert.DoesNotContain("Unable to load menu file", Out)
    Assert.DoesNotContain("Unknown command", Out)
    Assert.DoesNotContain("; error", Out)
    Assert.Contains("(dstp_loaded)" & vbLf & vbLf & "(T)", Out)
    Assert.Contains(vbLf & "hello there" & vbLf & "(T)", Out)
    Assert.Contains(vbLf & "42" & vbLf & "(T)", Out)
    Assert.Contains("Help: " & Path.Combine(HlpDir, "index.htm"), Out)
    Assert.Contains("Unable to open help file: " & Path.Combine(HlpDir, "layers.htm"), Out)
    Assert.Contains("(""" & System.Drawing.FontFamily.Families(0).Name & """ ", Out)
    Assert.Contains("command cancelled !!!" & vbLf & "(nil)", Out)
    Assert.Equal(Gated.Length + 1, Text.RegularExpressions.Regex.Matches(Out, GatMsg).Count)
  End Sub

  ''' <summary>A 2x2 png of one colour.</summary>
  Private Shared Function Png(Col As System.Drawing.Color) As Byte()
    Using Bmp As New System.Drawing.Bitmap(2, 2), Mem As New MemoryStream
      For X As Integer = 0 To 1
        For Y As Integer = 0 To 1
          Bmp.SetPixel(X, Y, Col)
        Next
      Next
      Bmp.Save(Mem, System.Drawing.Imaging.ImageFormat.Png)
      Return Mem.ToArray
    End Using
  End Function

  Private Shared Sub WriteZip(ZipFil As String, EntNam As String, Col As System.Drawing.Color)
    Dim TmpDir As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
    Directory.CreateDirectory(TmpDir)
    File.WriteAllBytes(Path.Combine(TmpDir, EntNam), Png(Col))
    DotNetSupp.GenCompression.CompressZip(TmpDir, ZipFil)
    Directory.Delete(TmpDir, True)
  End Sub

  ''' <summary>TPCUI: Enter skips the icons and reloads the menu; Red recolours the ribbon icons of both archives into the .resz and reloads it again.
  ''' The test's own archives stand in for the shipped ones, which are put back afterwards.</summary>
  <Fact>
  Public Sub TpcuiRecoloursIconsAndReloadsMenu()
    Dim ResFil As String = Path.Combine(Drawing.PlgDir, "ZalvaVio.resz"), IcoFil As String = Path.Combine(Drawing.PlgDir, "IconSource.zip")
    Dim Shipped As Dictionary(Of String, Byte()) = {ResFil, IcoFil}.ToDictionary(Function(F) F, Function(F) File.ReadAllBytes(F))
    WriteZip(ResFil, "a.png", System.Drawing.Color.FromArgb(0, 0, 255))
    WriteZip(IcoFil, "b.png", System.Drawing.Color.FromArgb(0, 128, 0))
    Try
      Dim Out As String = Drawing.RunHost("TPCUI" & vbLf & vbLf & "TPCUI" & vbLf & "Red" & vbLf)
      Assert.DoesNotContain("Unable to load menu file", Out)
      Assert.DoesNotContain("; error", Out)
      Assert.Single(Text.RegularExpressions.Regex.Matches(Out, "Seconds").Cast(Of Object))
      Dim TmpDir As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
      DotNetSupp.GenCompression.DecompressZip(ResFil, TmpDir)
      For Each Pair In {Tuple.Create("a.png", System.Drawing.Color.FromArgb(255, 0, 255)), Tuple.Create("b.png", System.Drawing.Color.FromArgb(255, 128, 0))}
        Using Bmp As New System.Drawing.Bitmap(Path.Combine(TmpDir, Pair.Item1))
          Assert.Equal(Pair.Item2.ToArgb, Bmp.GetPixel(1, 1).ToArgb)
        End Using
      Next
      Directory.Delete(TmpDir, True)
    Finally
      For Each Fil In Shipped
        File.WriteAllBytes(Fil.Key, Fil.Value)
      Next
    End Try
  End Sub

  Private Shared Function Args(ParamArray Vals() As String) As ResultBuffer
    Return New ResultBuffer(Vals.Select(Function(V) New TypedValue(CInt(LispDataType.Text), V)).ToArray)
  End Function

  ''' <summary>dstp_textedit returns the text as the dialog leaves it; dstp_getfolder the folder the dialog closes on ("" on cancel).</summary>
  <Fact>
  Public Sub DialogLispFunctionsReturnTheAnswer()
    Dim Res As Object = Nothing
    Drawing.WithDialog(Sub() Res = AppCommands.dstp_textedit(Args("old text")),
               Sub(Dlg)
                 Dlg.Controls.Find("TxtBox", True).First.Text = "new text"
                 CType(Dlg.Controls.Find("Accept", True).First, System.Windows.Forms.Button).PerformClick()
               End Sub)
    Assert.Equal("new text", Res)
    Dim TmpDir As String = Path.GetTempPath.TrimEnd(Path.DirectorySeparatorChar)
    Drawing.WithDialog(Sub() Res = AppCommands.dstp_getfolder(Args("Pick a folder", TmpDir)),
               Sub(Dlg) Dlg.AcceptButton.PerformClick())
    Assert.Equal(TmpDir, Res)
    Drawing.WithDialog(Sub() Res = AppCommands.dstp_getfolder(Args("Pick a folder", TmpDir)),
               Sub(Dlg) Dlg.CancelButton.PerformClick())
    Assert.Equal("", Res)
  End Sub

  ''' <summary>dstp_getfilem: the files picked are listed in a temp file (their count, then one path a line), whose name it returns.</summary>
  <Fact>
  Public Sub GetFilemListsPickedFiles()
    ' A folder of its own: Mono's file dialog is slow (X11 BadAlloc) in a crowded one such as /tmp, and opens in the last one used.
    Dim PckDir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-getfilem"), PckFil As String = Path.Combine(PckDir, "picked.dwg")
    Directory.CreateDirectory(PckDir)
    File.WriteAllText(PckFil, "")
    Dim Res As Object = Nothing
    Drawing.WithDialog(Sub() Res = AppCommands.dstp_getfilem(Args("Pick drawings", PckDir, "dwg")),
               Sub(Dlg)
                 ' Mono's file dialog fills its controls after it shows: wait for its name box and Open button.
                 Dim Until As Date = Now.AddSeconds(10)
                 Do
                   System.Windows.Forms.Application.DoEvents()
                   Threading.Thread.Sleep(50)
                   Dim Box = Drawing.AllControls(Dlg).OfType(Of System.Windows.Forms.ComboBox).FirstOrDefault(Function(C) C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown AndAlso C.GetType Is GetType(System.Windows.Forms.ComboBox))
                   Dim Btn = Drawing.AllControls(Dlg).OfType(Of System.Windows.Forms.Button).FirstOrDefault(Function(B) B.Text = "Open" AndAlso B.IsHandleCreated)
                   If Box IsNot Nothing AndAlso Btn IsNot Nothing Then Box.Text = PckFil : Btn.PerformClick() : Exit Do
                 Loop While Now < Until
               End Sub)
    Assert.Equal({"1", PckFil}, File.ReadAllLines(CStr(Res)))
    File.Delete(CStr(Res)) : File.Delete(PckFil) 'the folder stays: the file dialog opens there next time
  End Sub

  ''' <summary>
  ''' Runs the command lines from a start with command layers on (CmdLayer.dat sends TPCLEAR to layer CMDLAY; the shipped
  ''' file and the setting are put back) and saves the drawing; True when CMDLAY was made in it.
  ''' </summary>
  Private Shared Function CmdLayerMade(Input As String) As Boolean
    Dim DatFil As String = Path.Combine(Drawing.PlgDir, "Data", "CmdLayer.dat"), DwgFil As String = Path.GetTempFileName
    Dim Shipped() As Byte = File.ReadAllBytes(DatFil)
    File.WriteAllText(DatFil, "TPCLEAR¦CMDLAY" & vbCrLf, Text.Encoding.Default)
    SetReaCmdLay(Sub(Key) Key.SetValue("ReaCmdLay", "1"))
    Try
      Assert.Contains("DS> Command Layers Reactors Initializing", Drawing.RunHost(Input, "--save """ & DwgFil & """ "))
      Using Db As New Database(False, True)
        Db.ReadDwgFile(DwgFil, FileShare.Read, True, "")
        Using Tr As Transaction = Db.TransactionManager.StartTransaction
          Return CType(Tr.GetObject(Db.LayerTableId, OpenMode.ForRead), LayerTable).Has("CMDLAY")
        End Using
      End Using
    Finally
      File.WriteAllBytes(DatFil, Shipped) : File.Delete(DwgFil)
      SetReaCmdLay(Sub(Key) Key.DeleteValue("ReaCmdLay", False))
    End Try
  End Function

  ''' <summary>Changes the command layers setting where the runner reads it (Mono writes the registry out late unless flushed).</summary>
  Private Shared Sub SetReaCmdLay(Act As Action(Of Microsoft.Win32.RegistryKey))
    Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\AlreMex\ZalvaVio\AppGenSet")
      Act(Key)
      Key.Flush()
    End Using
  End Sub

  ''' <summary>LayCmdOff: the command layer is no longer taken.</summary>
  <Fact>
  Public Sub LayCmdOffStopsCommandLayers()
    Assert.False(CmdLayerMade("LayCmdOff" & vbLf & "TPCLEAR" & vbLf))
  End Sub

  ''' <summary>LayCmdOnn: after LayCmdOff, the command layer is taken again.</summary>
  <Fact>
  Public Sub LayCmdOnnRestartsCommandLayers()
    Assert.True(CmdLayerMade("LayCmdOff" & vbLf & "LayCmdOnn" & vbLf & "TPCLEAR" & vbLf))
  End Sub

  ''' <summary>InqProPrp: a message box says the function is not supported.</summary>
  <Fact>
  Public Sub InqProPrpSaysNotSupported()
    Dim Txt As String = ""
    Drawing.WithDialog(AddressOf AppCommands.InqProPrp,
               Sub(Dlg)
                 Txt = CStr(Dlg.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Dlg))
                 Dlg.Close()
               End Sub)
    Assert.Equal("CAD engine does not support this function.", Txt)
  End Sub

End Class
