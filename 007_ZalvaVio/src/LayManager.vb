Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Layer manager (LayTblMan): lists the drawing's layers; the one picked shows its on, freeze and
''' lock settings, and Apply writes the boxes back to it. The current layer is not frozen.
''' </summary>
Public Class LayManager

  Dim ObjKey As String = "LayTblMan"

  ''' <summary>
  ''' Writes the three check boxes to the layer selected in the list, in the state the boxes show at
  ''' the moment Apply is clicked.
  ''' </summary>
  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    If LayLst.SelectedItem Is Nothing Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Layer Selected !!!", True)
      Exit Sub
    End If
    ' The list holds the plain layer names added on load, so the item converts directly to the key
    ' for the layer table indexer.
    Dim LayNam As String = CStr(LayLst.SelectedItem)
    Dim CurDbs As Database = SupExtDatabase.ActDbs
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = CurTrn.GetObject(CurDbs.LayerTableId, OpenMode.ForRead)
      Dim CurLay As LayerTableRecord = CurTrn.GetObject(LayTbl(LayNam), OpenMode.ForWrite)
      ' Asking to freeze the current layer leaves the Using block without committing, so the on
      ' and lock boxes are not applied either.
      If LayFrz.Checked AndAlso CurLay.ObjectId = CurDbs.Clayer Then
        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Current Layer Cannot Be Frozen !!!", True)
        Exit Sub
      End If
      ' A ticked "on" box means the layer is on, so IsOff is stored as its inverse.
      CurLay.IsOff = Not LayOnn.Checked
      CurLay.IsFrozen = LayFrz.Checked
      CurLay.IsLocked = LayLok.Checked
      CurTrn.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Layer [" & LayNam & "] Updated", True)
  End Sub

  ''' <summary>
  ''' Selecting a layer copies its current on, freeze and lock flags into the boxes. Box edits made
  ''' for one layer are overwritten as soon as another layer is picked without applying.
  ''' </summary>
  Private Sub LayLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayLst.SelectedIndexChanged
    If LayLst.SelectedItem Is Nothing Then Exit Sub
    Dim CurDbs As Database = SupExtDatabase.ActDbs
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = CurTrn.GetObject(CurDbs.LayerTableId, OpenMode.ForRead)
      Dim CurLay As LayerTableRecord = CurTrn.GetObject(LayTbl(CStr(LayLst.SelectedItem)), OpenMode.ForRead)
      LayOnn.Checked = Not CurLay.IsOff
      LayFrz.Checked = CurLay.IsFrozen
      LayLok.Checked = CurLay.IsLocked
      CurTrn.Commit()
    End Using
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  ''' <summary>
  ''' Names are listed in layer-table order. The list is not refreshed later, so layers added or
  ''' renamed while the dialog is open are missing from it.
  ''' </summary>
  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    Dim CurDbs As Database = SupExtDatabase.ActDbs
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = CurTrn.GetObject(CurDbs.LayerTableId, OpenMode.ForRead)
      For Each LayIdn As ObjectId In LayTbl
        LayLst.Items.Add(CType(CurTrn.GetObject(LayIdn, OpenMode.ForRead), LayerTableRecord).Name)
      Next
      CurTrn.Commit()
    End Using
  End Sub

End Class
