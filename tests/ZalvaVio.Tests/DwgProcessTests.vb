Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports ZalvaVio

''' <summary>Drawing batch processing jobs (issue 8): DwgProcess, DwgCmdUtils, DwgSaveClose, DwgPurgeBak, behind the licence gate.</summary>
Public Class DwgProcessTests
  Private Shared ReadOnly WrkDir As String = Path.Combine(Path.GetTempPath(), "a8tests")

  Shared Sub New()
    If Directory.Exists(WrkDir) Then Directory.Delete(WrkDir, True)
    Directory.CreateDirectory(WrkDir)
  End Sub

  ''' <summary>A drawing file with a line on layer "Used", a circle on "0" and an unused layer "Unused".</summary>
  Private Shared Function DwgFile(Name As String) As String
    Dim Fil As String = Path.Combine(WrkDir, Name & ".dwg")
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Lt As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite)
        For Each Nam As String In {"Used", "Unused"}
          Dim Lay As New LayerTableRecord With {.Name = Nam}
          Lt.Add(Lay) : Tr.AddNewlyCreatedDBObject(Lay, True)
        Next
        Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
        Dim Ln As New Line(New Point3d(0, 0, 0), New Point3d(10, 0, 0)) With {.Layer = "Used"}
        Ms.AppendEntity(Ln) : Tr.AddNewlyCreatedDBObject(Ln, True)
        Dim Ci As New Circle(New Point3d(5, 5, 0), Vector3d.ZAxis, 2)
        Ms.AppendEntity(Ci) : Tr.AddNewlyCreatedDBObject(Ci, True)
        Tr.Commit()
      End Using
      Db.SaveAs(Fil, DwgVersion.Current)
    End Using
    Return Fil
  End Function

  Private Shared Function Layers(Fil As String) As List(Of String)
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Lt As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForRead)
        Return Lt.Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), LayerTableRecord).Name).ToList
      End Using
    End Using
  End Function

  ''' <summary>Runs the action; each message box it opens is closed and its text kept.</summary>
  Private Shared Function Answer(Act As Action) As List(Of String)
    Dim Msgs As New List(Of String)
    Using Tmr As New Timer With {.Interval = 50}
      AddHandler Tmr.Tick, Sub()
                             For Each Frm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
                               Dim TxtFld As FieldInfo = Frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                               If TxtFld IsNot Nothing Then Msgs.Add(CStr(TxtFld.GetValue(Frm))) : Frm.Close()
                             Next
                           End Sub
      Tmr.Start()
      Act()
    End Using
    Return Msgs
  End Function

  ''' <summary>Calls the form's event handler of the name, as its control's event does.</summary>
  Private Shared Sub Handler(Frm As Object, Name As String)
    Frm.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Frm, {Nothing, EventArgs.Empty})
  End Sub

  ''' <summary>The form's control (or grid) of the name; the forms keep them Friend.</summary>
  Private Shared Function Ctl(Frm As Object, Name As String) As Object
    Return Frm.GetType.GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Frm)
  End Function

  ''' <summary>Opens DwgProcess as the command does (FrmOpt names its one operation), lists the drawings, lets Setup set the options, and presses Start.</summary>
  Private Shared Function RunProcess(FrmOpt As String, Files As IEnumerable(Of String), Setup As Action(Of DwgProcess)) As DwgProcess
    AppSupport.FrmOpt = FrmOpt
    Dim Dwg As New Drawing
    Dim Frm As New DwgProcess
    Frm.Show()
    For Each Fil As String In Files
      Ctl(Ctl(Frm, "DwgLst"), "PrcLst").Rows.Add(Fil)
    Next
    Ctl(Frm, "DwgBak").Checked = False
    Setup(Frm)
    Handler(Frm, "StartStop_Click")
    Return Frm
  End Function

  ''' <summary>DwgPurFil: the unused layer goes from every listed drawing; a listed file that is missing is skipped with its status.</summary>
  <Fact>
  Public Sub PurgeRemovesUnusedLayers()
    Dim Fil1 As String = DwgFile("purge1"), Fil2 As String = DwgFile("purge2")
    Dim Frm As DwgProcess = RunProcess("Purge", {Fil1, Fil2, Path.Combine(WrkDir, "none.dwg")},
                                       Sub(F) Ctl(F, "PurLay").Checked = True)
    Try
      Assert.DoesNotContain("Unused", Layers(Fil1))
      Assert.Contains("Used", Layers(Fil2))
      Assert.DoesNotContain("Unused", Layers(Fil2))
      Assert.Equal("Skipped, Drawing File Missing!", Ctl(Ctl(Frm, "DwgLst"), "PrcLst").Rows(2).Cells(3).Value)
    Finally
      Frm.Close()
    End Try
  End Sub

End Class
