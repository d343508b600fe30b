' The settings dialog (GenSysDef), the about box (AboutZalvaVio) and the quick keys
' editor (GenQuiKey). Each dialog is made as its command makes it (behind the licence gate), shown
' (not modal: its Load runs), its controls set and its OK button clicked. The registry keys and
' the files beside the plug-in that a test touches are put back afterwards.
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports ZalvaVio

Public Class AppSetTests
  Private Shared ReadOnly DllDir As String = Path.GetDirectoryName(GetType(AppSettings).Assembly.Location)

  Private Shared Function Ctl(Of T As Control)(Frm As Control, Nam As String) As T
    Return CType(Frm.Controls.Find(Nam, True).First, T)
  End Function
  Private Shared Function Reg(Grp As String, Key As String) As Object
    Return DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", Grp, Key, Nothing)
  End Function

  ''' <summary>Runs the action, then puts back the settings' registry groups and the files named as they were.</summary>
  Private Shared Sub Kept(Files() As String, Act As Action)
    Dim Keys As New Dictionary(Of String, Dictionary(Of String, Tuple(Of Object, RegistryValueKind)))
    For Each Grp As String In {"AppGenSet", "Hover"}
      Dim Vals As New Dictionary(Of String, Tuple(Of Object, RegistryValueKind))
      Using K As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\AlreMex\ZalvaVio\" & Grp)
        For Each Nam As String In K.GetValueNames
          Vals(Nam) = Tuple.Create(K.GetValue(Nam), K.GetValueKind(Nam))
        Next
      End Using
      Keys(Grp) = Vals
    Next
    Dim Old As New Dictionary(Of String, Byte())
    For Each Fil As String In Files
      If File.Exists(Fil) Then Old(Fil) = File.ReadAllBytes(Fil)
    Next
    Try
      Act()
    Finally
      For Each Grp As String In Keys.Keys
        Using K As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\AlreMex\ZalvaVio\" & Grp)
          For Each Nam As String In K.GetValueNames
            If Not Keys(Grp).ContainsKey(Nam) Then K.DeleteValue(Nam)
          Next
          For Each Pair In Keys(Grp)
            K.SetValue(Pair.Key, Pair.Value.Item1, Pair.Value.Item2)
          Next
        End Using
      Next
      For Each Fil As String In Files
        If Old.ContainsKey(Fil) Then File.WriteAllBytes(Fil, Old(Fil)) Else File.Delete(Fil)
      Next
    End Try
  End Sub

  ''' <summary>GenSysDef: the dialog opens with the saved settings and command layers; OK writes the changed ones back to the keys and file that AppStartup reads.</summary>
  <Fact>
  Public Sub GenSysDefOpensAndSavesSettings()
    Dim Dwg As New Drawing
    Dim CmdFil As String = Path.Combine(DllDir, "Data", "CmdLayer.dat")
    Kept({CmdFil}, Sub()
                     Directory.CreateDirectory(Path.GetDirectoryName(CmdFil))
                     File.WriteAllLines(CmdFil, {"LINE¦Lines"}, Text.Encoding.Default)
                     DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaLogMod", True)
                     DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "IsoMth", 2)
                     DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaSavCnt", "75")
                     DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaZomExt", False)
                     Using Frm As New AppSettings
                       Frm.Show()
                       Dim CmdGrd As DataGridView = Ctl(Of DataGridView)(Frm, "CmdGrd")
                       Assert.True(Frm.ReaLogMod.Checked)
                       Assert.True(Ctl(Of RadioButton)(Frm, "LayOff").Checked)
                       Assert.Equal("75", Frm.ReaSavCnt.Text)
                       Assert.Equal("Lines", CStr(CmdGrd(1, 0).Value))
                       Frm.ReaZomExt.Checked = True
                       Frm.CmdTog.Checked = True
                       Ctl(Of RadioButton)(Frm, "LayFrz").Checked = True
                       CmdGrd.Rows.Add("CIRCLE", "Circles")
                       Frm.ReaSavCnt.Text = "120"
                       Frm.Accept.PerformClick()
                       Assert.True(Frm.IsDisposed)
                     End Using
                     Assert.True(CBool(Reg("AppGenSet", "ReaZomExt")))
                     Assert.True(CBool(Reg("AppGenSet", "ReaLogMod")))
                     Assert.Equal("1", CStr(Reg("AppGenSet", "ReaCmdLay")))
                     Assert.Equal(1, CInt(Reg("AppGenSet", "IsoMth")))
                     Assert.Equal("120", CStr(Reg("AppGenSet", "ReaSavCnt")))
                     Assert.Equal({"LINE¦Lines", "CIRCLE¦Circles"}, File.ReadAllLines(CmdFil, Text.Encoding.Default))
                     ' Cleared, the command layers leave the file.
                     Using Frm As New AppSettings
                       Frm.Show()
                       CType(Drawing.Ctl(Frm, "CmdClr"), ToolStripButton).PerformClick()
                       Frm.Accept.PerformClick()
                     End Using
                     Assert.Empty(File.ReadAllLines(CmdFil, Text.Encoding.Default))
                   End Sub)
  End Sub

  ''' <summary>A save count outside 5..500 is refused with the message and the saved count stays.</summary>
  <Fact>
  Public Sub GenSysDefRefusesCommandCountOutOfRange()
    Dim Dwg As New Drawing
    Kept({}, Sub()
               DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaSavCnt", "50")
               Using Frm As New AppSettings
                 Frm.Show()
                 Frm.ReaSavCnt.Text = "501"
                 Assert.Equal("Invalid Command Count, Entry Ignored!", Drawing.MessageOf(AddressOf Frm.Accept.PerformClick))
               End Using
               Using Frm As New AppSettings
                 Frm.Show()
                 Frm.ReaSavCnt.Text = "abc"
                 Assert.Equal("Invalid Command Count, Entry Ignored!", Drawing.MessageOf(AddressOf Frm.Accept.PerformClick))
               End Using
               Assert.Equal("50", CStr(Reg("AppGenSet", "ReaSavCnt")))
             End Sub)
  End Sub

  ''' <summary>Opened at a page (as HovSet opens it), the dialog shows that page; the variable list offers only the variables
  ''' that can be set; a changed grid rewrites zalvavio.vsf.</summary>
  <Fact>
  Public Sub GenSysDefListsWritableVariablesAndRewritesFile()
    Dim Dwg As New Drawing
    Dim VsfFil As String = Path.Combine(DllDir, "Data", "zalvavio.vsf")
    Kept({VsfFil}, Sub()
                     Directory.CreateDirectory(Path.GetDirectoryName(VsfFil))
                     File.WriteAllLines(VsfFil, {"ORTHOMODE¦1"}, Text.Encoding.Default)
                     AppSupport.FrmOpt = "PagVariables"
                     Using Frm As New AppSettings
                       Frm.Show()
                       Assert.Equal("PagVariables", Ctl(Of TabControl)(Frm, "TabCon").SelectedTab.Name)
                       Assert.Equal("", AppSupport.FrmOpt)
                       Dim VarGrd As DataGridView = Ctl(Of DataGridView)(Frm, "VarGrd")
                       Dim Names() As String = CType(VarGrd.Columns("_Variable"), DataGridViewComboBoxColumn).Items.Cast(Of String).ToArray
                       Assert.Contains("CLAYER", Names)
                       Assert.DoesNotContain("EXTMIN", Names)
                       Assert.Equal("ORTHOMODE", CStr(VarGrd(0, 0).Value))
                       VarGrd(1, 0).Value = "0"
                       Frm.LodVar.Checked = True
                       Frm.Accept.PerformClick()
                     End Using
                     Assert.Equal("1", CStr(Reg("AppGenSet", "LodVar")))
                     Assert.Equal({"ORTHOMODE¦0"}, File.ReadAllLines(VsfFil, Text.Encoding.Default))
                     ' Get on a fresh row (added, then picked) with no name yet does nothing.
                     AppSupport.FrmOpt = "PagVariables"
                     Using Frm As New AppSettings
                       Frm.Show()
                       Dim VarGrd As DataGridView = Ctl(Of DataGridView)(Frm, "VarGrd")
                       CType(Drawing.Ctl(Frm, "VarAdd"), ToolStripButton).PerformClick()
                       VarGrd.CurrentCell = VarGrd(0, 1)
                       CType(Drawing.Ctl(Frm, "VarGet"), ToolStripButton).PerformClick()
                       Assert.Null(VarGrd(1, 1).Value)
                     End Using
                   End Sub)
  End Sub

  ''' <summary>AboutZalvaVio: the about box shows the plug-in's name and file version; OK closes it.</summary>
  <Fact>
  Public Sub AboutShowsVersion()
    Dim Dwg As New Drawing
    Dim Ver As String = FileVersionInfo.GetVersionInfo(GetType(AppAbout).Assembly.Location).FileVersion
    Using Frm As New AppAbout
      Frm.Show()
      Assert.Equal("ZalvaVio", Ctl(Of Label)(Frm, "PrdNam").Text)
      Assert.Equal("Version " & Ver, Ctl(Of Label)(Frm, "FilVer").Text)
      Ctl(Of Button)(Frm, "OKButton").PerformClick()
      Assert.True(Frm.IsDisposed)
    End Using
  End Sub

  ''' <summary>GenQuiKey, in a session where the host has loaded the plug-in (here its look at ImgCharExtract fails: no WPF):
  ''' the aliases load from the shipped quiksrc.dat; OK keeps them (and one added) in quikusr.dat and writes quikrun.lsp, where a
  ''' plug-in command (found by its CommandMethod attribute) is run as a command and any other as a lisp call; then loads it.</summary>
  <Fact>
  Public Sub GenQuiKeyListsAndWritesAliases()
    Dim Dwg As New Drawing
    Dim Src As String = Path.Combine(DllDir, "quiksrc.dat"), Usr As String = Path.Combine(DllDir, "quikusr.dat"), Lsp As String = Path.Combine(DllDir, "quikrun.lsp")
    Kept({Src, Usr, Lsp}, Sub()
                            File.Delete(Usr)
                            File.WriteAllBytes(Src, File.ReadAllBytes(Path.Combine(Drawing.PlgDir, "quiksrc.dat"))) 'the shipped list, beside the plug-in as loaded (xunit's shadow copy)
                            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "AppCuiWrn", True)
                            Drawing.Feed("", Sub() CadHost.Host.LoadExtension(GetType(QuickKeys).Assembly.Location))
                            Dim Out As String = Drawing.Feed("", Sub()
                                                                  Using Frm As New QuickKeys
                                                                    Assert.Equal("", Drawing.MessageOf(AddressOf Frm.Show))
                                                                    Assert.Contains("quiksrc.dat", Frm.Text)
                                                                    Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("ML", "MOVE L", "Move last")
                                                                    Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("PH", "(princ 1)", "Lisp")
                                                                    Ctl(Of Button)(Frm, "Accept").PerformClick()
                                                                  End Using
                                                                  CadHost.Host.Execute("(princ)")
                                                                End Sub)
                            Assert.Equal(File.ReadAllLines(Src).Skip(1).Concat({"ML", "MOVE L", "Move last", "PH", "(princ 1)", "Lisp"}), File.ReadAllLines(Usr).Skip(1))
                            Dim Run As String = File.ReadAllText(Lsp).Replace(vbCr, "")
                            Assert.Contains("(defun C:ZS ()" & vbLf & "  (command ""ScaleXYZ"")", Run)
                            Assert.Contains("(defun C:ML ()" & vbLf & "  (c:MOVE L)", Run)
                            Assert.Contains("(defun C:PH ()" & vbLf & "  (princ 1)", Run)
                            Assert.Contains("Command: (load ""quikrun"")(princ)", Out)
                          End Sub)
  End Sub

  ''' <summary>With neither alias file beside the plug-in the editor says so and OK is off; a user file of no aliases loads.</summary>
  <Fact>
  Public Sub GenQuiKeyWithoutSourceFile()
    Dim Dwg As New Drawing
    Dim Src As String = Path.Combine(DllDir, "quiksrc.dat"), Usr As String = Path.Combine(DllDir, "quikusr.dat")
    Kept({Src, Usr}, Sub()
                       File.Delete(Src) : File.Delete(Usr)
                       Using Frm As New QuickKeys
                         Assert.Equal("Quick Keys Source File Not Found! ", Drawing.MessageOf(AddressOf Frm.Show))
                         Assert.False(Ctl(Of Button)(Frm, "Accept").Enabled)
                       End Using
                       ' A user list saved with every row deleted loads as an empty list.
                       File.WriteAllText(Usr, "0" & vbCrLf)
                       Using Frm As New QuickKeys
                         Assert.Equal("", Drawing.MessageOf(AddressOf Frm.Show))
                         Assert.Equal(0, Ctl(Of DataGridView)(Frm, "PrcGrd").RowCount)
                       End Using
                     End Sub)
  End Sub
End Class
