' Runs a layout-management dialog for the active drawing. A grid (PrcGrd) lists every paper-space
' layout with a check box, a zero-padded tab order, the layout name and an optional thumbnail, and
' most toolbar actions work on the checked rows. ListFill rebuilds the grid from the layout
' dictionary, and SetButtons enables actions from the checked count held in SelCnt; most edits
' finish by calling both, often followed by a regeneration. LayoutManager events also reach
' ListFill through LyoChanged, so the batch loops raise IsInit while they run to keep those events
' from rebuilding the grid mid-loop. Document events attach a CommandEnded handler per database so
' that the grid's checks follow changes made by the LAYOUT_CONTROL command.
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices

#If nanoCAD = "1" Then
Imports Teigha.Colors
#Else
Imports Teigha.Colors
Imports Bricscad.Colors
#End If

Imports System.ComponentModel
Imports DotNetSupp

#If nanoCAD = "1" Then
Imports NCDExtension
#End If

''' <summary>
''' Grid columns are addressed by position throughout: 0 is the check box that mirrors the layout's
''' TabSelected, 1 is the tab order as three-digit text, and 2 is the layout name. The thumbnail is
''' added as the fourth row value, and the preview column is addressed by the name ColPre. Each
''' row's Tag holds the layout's ObjectId.
''' </summary>
Public Class LyoManager

  ''' <summary>
  ''' Number of checked rows. SetButtons uses it: zero disables the actions, and exactly one also
  ''' enables single rename. EdtDel refuses to run when it equals the row count. ListFill resets it
  ''' and recounts the layouts whose tab is selected.
  ''' </summary>
  Dim SelCnt As Integer = 0
  ''' <summary>
  ''' Shared scratch value for the layout name being processed. CellBeginEdit stores the pre-edit
  ''' name here so that CellEndEdit can pass it to RenProcess, and the batch loops reuse it for each
  ''' row.
  ''' </summary>
  Dim OldNam As String = ""
  ''' <summary>
  ''' Guard flag read by LyoChanged and ShoPre_Click; while it is True, layout events and the
  ''' preview toggle do not rebuild the grid. It starts True so that nothing refreshes during
  ''' MainForm_Load, which clears it at the end.
  ''' </summary>
  Dim IsInit As Boolean = True
  ''' <summary>
  ''' Layout opened inside the current transaction by UpdFld, LyoGrdOrder and VptProcess. It is only
  ''' meaningful while that transaction is open.
  ''' </summary>
  Dim LyoObj As Teigha.DatabaseServices.Layout = Nothing
#If User = "1" Then
  ''' <summary>
  ''' Fingerprint GUIDs of databases that already have the CommandEnded handler attached. DocCreated
  ''' uses it to avoid subscribing twice, and DocDestroyed uses it to unsubscribe only where a
  ''' subscription was made.
  ''' </summary>
  Dim KeyLst As New List(Of String)
#Else
  Dim KeyLst As New System.Collections.Generic.List(Of String)
#End If
  ''' <summary>
  ''' Registry subkey for this dialog's saved settings, and also the topic passed to ShowHelp.
  ''' </summary>
  Dim ObjKey As String = "LyoMgrDia"

  ''' <summary>
  ''' Saves the preview check box and the scale text under ObjKey so MainForm_Load can restore them,
  ''' then detaches the document-activation handler so the disposed form is not called back on
  ''' document switches.
  ''' </summary>
  Private Sub MainForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoPre", ShoPre.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreScl", PreScl.Text)
    RemoveHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocActivated
  End Sub

  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    If DarkTheme(ActEdt()) Then SetDark(Me, AppUseBlu)

    ' On first use the defaults apply: previews off and a scale of 1.0, which ListFill treats as
    ' no resizing.
    ShoPre.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoPre", False)
    PreScl.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PreScl", "1.0")

    ' Subscriptions are made before the first fill, so later document switches and layout edits
    ' keep the grid current.
    AddHandler Application.DocumentManager.DocumentCreated, AddressOf DocCreated
    AddHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocActivated
    AddHandler Application.DocumentManager.DocumentToBeDestroyed, AddressOf DocDestroyed

    ' Creation, removal, switching and reordering all go to LyoChanged, which ignores them while
    ' IsInit is True; renames reach the same place through LyoRenamed.
    With LayoutManager.Current
      AddHandler .LayoutCreated, AddressOf LyoChanged
      AddHandler .LayoutRenamed, AddressOf LyoRenamed
      AddHandler .LayoutRemoved, AddressOf LyoChanged
      AddHandler .LayoutSwitched, AddressOf LyoChanged
      AddHandler .LayoutsReordered, AddressOf LyoChanged
    End With

    ' Fills the grid for the current document once, because no activation event has fired yet.
    DocActivated(Nothing, Nothing)

    ' From here on, layout events and the preview toggle may refresh the grid.
    IsInit = False

  End Sub

  ''' <summary>
  ''' Copies only the first checked layout, the requested number of times. Copy names count from
  ''' (2): source Sheet with 3 copies gives Sheet (2), Sheet (3) and Sheet (4). A failed copy is
  ''' echoed to the command line and the loop moves on to the next copy.
  ''' </summary>
  Private Sub CreCpy_Click(sender As Object, e As EventArgs) Handles CreCpy.Click
    Dim NumOpc As String = InputBox("Enter the number of layout copies to create:", Text, "1")
    If GenStrings.IsValid(NumOpc) Then
      Dim srcNam As String = LyoGrdSelected(0)
      For i As Integer = 1 To GenStrings.ToInteger(NumOpc) Step 1
        Dim nwePth As String = srcNam & " (" & (i + 1).ToString & ")"
        Try
          Using Application.DocumentManager.MdiActiveDocument.LockDocument
            LayoutManager.Current.CopyLayout(srcNam, nwePth)
          End Using
        Catch ex As Exception
          EchoString(ActEdt, "DS> Unable to create layout " & nwePth, True)
        End Try
      Next
      ' Regeneration and the grid refill run once after all copies, not after each one.
      ActEdt.Regen()
      ListFill()
    End If
  End Sub

  Private Sub CreNew_Click(sender As Object, e As EventArgs) Handles CreNew.Click

    ' LyoMgrNew is shown modally through the host application, and nothing is created unless the
    ' dialog returns OK.
    Using LyoNew As New LyoMgrNew
      If Application.ShowModalDialog(LyoNew) = DialogResult.OK Then
        Using ActDoc.LockDocument
          Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
            If GenStrings.IsValid(LyoNew.BasNam.Text) Then
              ' The loop runs from BegNum to BegNum plus MakCnt inclusive and names each layout
              ' using i + 1. For example, BasNam Sheet, BegNum 1 and MakCnt 2 give Sheet (2),
              ' Sheet (3) and Sheet (4). Names already returned by LayoutList are skipped without
              ' a message.
              For i As Integer = GenStrings.ToInteger(LyoNew.BegNum.Text) To GenStrings.ToInteger(LyoNew.BegNum.Text) + GenStrings.ToInteger(LyoNew.MakCnt.Text) Step 1
                Dim nwePth As String = LyoNew.BasNam.Text & " (" & (i + 1).ToString & ")"
                If Not LayoutList(ActEdt).Contains(nwePth) Then
                  Using lytMan As LayoutManager = LayoutManager.Current
                    lytMan.CreateLayout(nwePth)
                  End Using
                End If
              Next
            End If
            myT.Commit()
          End Using
        End Using
        ActEdt.Regen()
        ListFill()
      End If
    End Using

  End Sub

  ''' <summary>
  ''' Builds a report for the checked layouts in a DataGridView that is never displayed, converts it
  ''' to HTML and opens it with the shell's handler for .htm files.
  ''' </summary>
  Private Sub DetRep_Click(sender As Object, e As EventArgs) Handles DetRep.Click

    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Using myT As Transaction = ActDbs.TransactionManager.StartTransaction

        ' Uses the same scale factor as the grid previews; 1.0 leaves thumbnails at their stored
        ' size.
        Dim PreFct As Double = GenStrings.ToDouble(PreScl.Text)
        Dim myLyMan As LayoutManager = LayoutManager.Current

        Using RepTab As New DataGridView
          RepTab.RowHeadersVisible = False
          RepTab.AllowUserToAddRows = False
          ' The image column is added before the text columns, so it becomes the leftmost report
          ' column when previews are on.
          If ShoPre.Checked Then
            RepTab.Columns.Add(New DataGridViewImageColumn)
            RepTab.Columns(0).Name = "LyoPre"
            RepTab.Columns(0).HeaderText = "Preview"
          End If
          RepTab.Columns.Add("LyoTab", "Tab")
          RepTab.Columns.Add("LyoNam", "Layout")
          RepTab.Columns.Add("LyoMed", "Media")
          RepTab.Columns.Add("LyoCfg", "Config")
          RepTab.Columns.Add("LyoUni", "Units")
          RepTab.Columns.Add("LyoOrg", "Origin")
          RepTab.Columns.Add("LyoRot", "Rotation")
          RepTab.Columns.Add("LyoTyp", "Type")

          ' IsInit stays raised while layouts are opened, so any layout events raised meanwhile do
          ' not refill PrcGrd in the middle of the loop.
          IsInit = True
          For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
            If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
              OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
              Dim rboLay As ObjectId = myLyMan.GetLayoutId(OldNam)
              Dim actLyo As Layout = myT.GetObject(rboLay, OpenMode.ForWrite)
              Dim dgvZom As DataGridViewRow = RepTab.Rows(RepTab.Rows.Add)
              If ShoPre.Checked Then
                ' Scales the thumbnail by PreFct with bilinear smoothing; for example, 0.5 turns a
                ' 200 by 150 image into 100 by 75. Any failure, including a layout without a
                ' thumbnail, is swallowed and leaves Img as Nothing or as the unscaled image.
                Dim Img As Bitmap = Nothing
                Try
                  Img = actLyo.Thumbnail
                  If Not PreFct.Equals(1.0) Then
                    Dim TmpImg As New Bitmap(CInt(Img.Width * PreFct), CInt(Img.Height * PreFct))
                    Using TmpGrp As Graphics = Graphics.FromImage(TmpImg)
                      TmpGrp.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
                      TmpGrp.DrawImage(Img, New Rectangle(0, 0, TmpImg.Width, TmpImg.Height), 0, 0, Img.Width, Img.Height, GraphicsUnit.Pixel)
                    End Using
                    Img = TmpImg.Clone
                  End If
                Catch ex As Exception

                End Try
                dgvZom.Cells.Item("LyoPre").Value = Img
              End If
              ' The tab order is stored here as plain text, not zero-padded as it is in PrcGrd.
              dgvZom.Cells.Item("LyoTab").Value = actLyo.TabOrder.ToString
              dgvZom.Cells.Item("LyoNam").Value = actLyo.LayoutName
              dgvZom.Cells.Item("LyoMed").Value = actLyo.CanonicalMediaName
              dgvZom.Cells.Item("LyoCfg").Value = actLyo.PlotConfigurationName
              dgvZom.Cells.Item("LyoUni").Value = actLyo.PlotPaperUnits
              dgvZom.Cells.Item("LyoOrg").Value = actLyo.PlotOrigin
              dgvZom.Cells.Item("LyoRot").Value = actLyo.PlotRotation
              dgvZom.Cells.Item("LyoTyp").Value = actLyo.PlotType
            End If
          Next
          IsInit = False
          ' The header uses the hidden grid's default font, then adds the drawing's full name and
          ' the current long date and time before the table.
          Dim rTxt As String = WebHeader("Layout Report " & Now.ToString, RepTab.DefaultCellStyle.Font.Name, RepTab.DefaultCellStyle.Font.Size)
          rTxt &= "<b>" & FullName(ActEdt) & "</b><br>"
          rTxt &= Format(Now, "Long Date") & "  " & Format(Now, "Long Time") & "<br>"
          rTxt &= "<br>"
          rTxt &= GenDataGrid.GridToHtml(RepTab, "", 0, Nothing)
          rTxt &= WebFooter()

          ' GetTempFileName creates an empty temporary file and returns its path. Appending .htm
          ' gives a new path next to it, and that path is written and opened, so the .htm
          ' association decides the viewer.
          Dim TmpFil As String = IO.Path.GetTempFileName & ".htm"
          IO.File.WriteAllText(TmpFil, rTxt)
          Process.Start(TmpFil)

        End Using

      End Using
    End Using

  End Sub

  Private Sub EdtCau_Click(sender As Object, e As EventArgs) Handles EdtCau.Click
    ' The four case buttons differ only in the option letter passed to EdtCasProcess: U for upper,
    ' L for lower, S for sentence and T for title case.
    EdtCasProcess("U")
  End Sub

  Private Sub EdtCal_Click(sender As Object, e As EventArgs) Handles EdtCal.Click
    EdtCasProcess("L")
  End Sub

  Private Sub EdtCas_Click(sender As Object, e As EventArgs) Handles EdtCas.Click
    EdtCasProcess("S")
  End Sub

  Private Sub EdtCat_Click(sender As Object, e As EventArgs) Handles EdtCat.Click
    EdtCasProcess("T")
  End Sub

  Private Sub EdtDel_Click(sender As Object, e As EventArgs) Handles EdtDel.Click

    ' Deletes every checked layout, but only while at least one row stays unchecked; with 5 rows
    ' and SelCnt at 5, the warning is shown instead.
    If SelCnt < PrcGrd.RowCount Then
      Dim Remvd As Boolean = False
      IsInit = True
      For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
        If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
          OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
          Using Application.DocumentManager.MdiActiveDocument.LockDocument
            LayoutManager.Current.DeleteLayout(OldNam)
            Remvd = True
          End Using
        End If
      Next
      IsInit = False
      ' The refill and regeneration happen only if something was deleted, so with no checked rows
      ' the grid is left untouched.
      If Remvd Then
        ListFill()
        ActEdt.Regen()
      End If
    Else
      MsgBox("You cannot delete all layouts, remove one from the list", MsgBoxStyle.Exclamation, Text)
    End If

  End Sub

  Private Sub EdtPre_Click(sender As Object, e As EventArgs) Handles EdtPre.Click

    ' Wraps each checked name with the dialog's prefix and suffix; for example, prefix A- and
    ' suffix -X turn Sheet into A-Sheet-X.
    Using LyoPreSuf As New LyoMgrPreSuf
      If Application.ShowModalDialog(LyoPreSuf) = DialogResult.OK Then
        Dim ErrRen As Boolean = False
        Using ActDoc.LockDocument
          Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
            IsInit = True
            For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
              If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                Dim CurNam As String = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                Dim NweNam As String = LyoPreSuf.PreStr.Text & CurNam & LyoPreSuf.SufStr.Text
                Dim FndArr As Boolean = False
                ' The collision test compares case-insensitively against every existing layout
                ' name. A match skips that layout and sets ErrRen, so a single warning is shown
                ' after the loop.
                For Each mbr As String In LayoutList(ActEdt)
                  If mbr.ToUpper = NweNam.ToUpper Then
                    FndArr = True
                    ErrRen = True
                    Exit For
                  End If
                Next
                If Not FndArr Then
                  Using lytMan As LayoutManager = LayoutManager.Current
                    lytMan.RenameLayout(CurNam, NweNam)
                  End Using
                End If
              End If
            Next
            IsInit = False
            myT.Commit()
          End Using
        End Using
        ' Renames change the rows, so the selection count is reset and the grid refilled before
        ' the buttons are recomputed. The warning is shown only after the regeneration.
        SelCnt = 0
        ListFill()
        SetButtons()
        ActEdt.Regen()
        If ErrRen Then MsgBox("One or more Layouts were not" & vbCrLf & "renamed because the proposed" & vbCrLf & "name already existed.", MsgBoxStyle.Exclamation)
      End If
    End Using

  End Sub

  Private Sub EdtRen_Click(sender As Object, e As EventArgs) Handles EdtRen.Click

    ' Renames the last checked row; SetButtons enables this button only when exactly one row is
    ' checked. The row is unchecked before RenProcess, which acts only when both names pass
    ' GenStrings.IsValid and differ by more than letter case.
    Dim rowNum As Integer = -1
    For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
      If PrcGrd.Item(0, i).Value = True Then rowNum = i
    Next
    If rowNum > -1 Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
      OldNam = PrcGrd.Item(2, rowNum).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
      Dim NewNam As String = InputBox("Enter the new name for this layout:", Text, OldNam)
      PrcGrd.Item(0, rowNum).Value = False
      RenProcess(OldNam, NewNam)
      ActEdt.Regen()
    End If

  End Sub

  Private Sub EdtRep_Click(sender As Object, e As EventArgs) Handles EdtRep.Click

    Using LyoFndRep As New LyoMgrFndRep
      If Application.ShowModalDialog(LyoFndRep) = DialogResult.OK Then
        Dim ErrRen As Boolean = False
        Using ActDoc.LockDocument
          Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
            IsInit = True
            For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
              If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                Dim CurNam As String = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                ' VB Replace substitutes every occurrence of FndStr and compares case-sensitively
                ' by default; for example, find 01 and replace 02 turns Sheet 01 into Sheet 02.
                ' Collisions follow the same skip-and-warn rule as EdtPre_Click.
                Dim NweNam As String = Replace(CurNam, LyoFndRep.FndStr.Text, LyoFndRep.RepStr.Text)
                Dim FndArr As Boolean = False
                For Each mbr As String In LayoutList(ActEdt)
                  If mbr.ToUpper = NweNam.ToUpper Then
                    FndArr = True
                    ErrRen = True
                    Exit For
                  End If
                Next
                If Not FndArr Then
                  Using lytMan As LayoutManager = LayoutManager.Current
                    lytMan.RenameLayout(CurNam, NweNam)
                  End Using
                End If
              End If
            Next
            IsInit = False
            myT.Commit()
          End Using
        End Using
        SelCnt = 0
        ListFill()
        SetButtons()
        ActEdt.Regen()
        If ErrRen Then MsgBox("One or more Layouts were not" & vbCrLf & "renamed because the proposed" & vbCrLf & "name already existed.", MsgBoxStyle.Exclamation)
      End If
    End Using

  End Sub

  Private Sub EdtSeq_Click(sender As Object, e As EventArgs) Handles EdtSeq.Click

    Using LyoRenSeq As New LyoMgrRenSeq
      If Application.ShowModalDialog(LyoRenSeq) = DialogResult.OK Then
        Dim ErrRen As Boolean = False
        Dim ctrInt As Integer = GenStrings.ToInteger(LyoRenSeq.BegVal.Text)
        Dim incInt As Integer = GenStrings.ToInteger(LyoRenSeq.IncVal.Text)
        ' The zero-padding width is the selected index plus one, so index 2 gives the format 000
        ' and a counter of 7 prints as 007.
        Dim frmStr As String = StrDup(LyoRenSeq.RgtSet.SelectedIndex + 1, "0")
        Using ActDoc.LockDocument
          Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
            IsInit = True
            For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
              If PrcGrd.Item(0, i).Value = True Then
                Dim FndArr As Boolean = False
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                Dim CurNam As String = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                ' The new name is prefix, base, padded counter and suffix; for example, A-, Sheet
                ' and 007 with an empty suffix give A-Sheet007.
                Dim NweNam As String = LyoRenSeq.PreStr.Text & LyoRenSeq.BasNam.Text & Format(ctrInt, frmStr) & LyoRenSeq.SufStr.Text
                For Each mbr As String In LayoutList(ActEdt)
                  If mbr.ToUpper = NweNam.ToUpper Then
                    FndArr = True
                    ErrRen = True
                    Exit For
                  End If
                Next
                If Not FndArr Then
                  Using lytMan As LayoutManager = LayoutManager.Current
                    lytMan.RenameLayout(CurNam, NweNam)
                  End Using
                End If
                ' The counter advances for every checked row, even when that rename was skipped.
                ' Start 1 with increment 2 over three checked rows therefore yields 1, 3 and 5.
                ctrInt += incInt
              End If
            Next
            IsInit = False
            myT.Commit()
          End Using
        End Using
        SelCnt = 0
        ListFill()
        SetButtons()
        ActEdt.Regen()
        If ErrRen Then MsgBox("One or more Layouts were not" & vbCrLf & "renamed because the proposed" & vbCrLf & "name already existed.", MsgBoxStyle.Exclamation)
      End If
    End Using

  End Sub

  Private Sub GrdRef_Click(sender As Object, e As EventArgs) Handles GrdRef.Click

    ' SetTabControl first writes the grid's check boxes into each layout's TabSelected, and the
    ' grid is then reloaded from the drawing, so the user's checks survive the refresh.
    SelCnt = 0
    SetTabControl()
    ListFill()
    SetButtons()

  End Sub

  Private Sub LstClr_Click(sender As Object, e As EventArgs) Handles LstClr.Click

    ' Clears every check box in the grid only; layouts' TabSelected is not changed, and SelCnt is
    ' set directly rather than recounted.
    For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
      PrcGrd.Item(0, i).Value = False
    Next
    SelCnt = 0
    SetButtons()

  End Sub

  Private Sub LstSel_Click(sender As Object, e As EventArgs) Handles LstSel.Click

    ' Checks every row in the grid only and sets SelCnt to the row count without writing
    ' TabSelected to the layouts.
    For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
      PrcGrd.Item(0, i).Value = True
    Next
    SelCnt = PrcGrd.RowCount
    SetButtons()

  End Sub

  Private Sub MnuRef_Click(sender As Object, e As EventArgs) Handles MnuRef.Click
    GrdRef_Click(Nothing, Nothing)
  End Sub

  Private Sub OrdBot_Click(sender As Object, e As EventArgs) Handles OrdBot.Click
    ' Each ordering button rearranges the grid rows, then LyoGrdOrder writes the new row order
    ' back as the layouts' tab order.
    MoveRowsToBottom(PrcGrd)
    LyoGrdOrder()
  End Sub

  Private Sub OrdMdn_Click(sender As Object, e As EventArgs) Handles OrdMdn.Click
    MoveRowsDown(PrcGrd)
    LyoGrdOrder()
  End Sub

  Private Sub OrdMup_Click(sender As Object, e As EventArgs) Handles OrdMup.Click
    MoveRowsUp(PrcGrd)
    LyoGrdOrder()
  End Sub

  Private Sub OrdTop_Click(sender As Object, e As EventArgs) Handles OrdTop.Click
    MoveRowsToTop(PrcGrd)
    LyoGrdOrder()
  End Sub

  Private Sub OrdRev_Click(sender As Object, e As EventArgs) Handles OrdRev.Click
    GenDataGrid.Reverse(PrcGrd)
    LyoGrdOrder()
  End Sub

  Private Sub OrdSrt_Click(sender As Object, e As EventArgs) Handles OrdSrt.Click
    ' Sorts by the name column as text, so Sheet 10 comes before Sheet 2.
    PrcGrd.Sort(PrcGrd.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
    LyoGrdOrder()
  End Sub

  Private Sub PlsOff_Click(sender As Object, e As EventArgs) Handles PlsOff.Click
    ' PlsProcess receives the PSLTSCALE value to set: 0 here and 1 for PlsOnn.
    PlsProcess(0)
  End Sub

  Private Sub PlsOnn_Click(sender As Object, e As EventArgs) Handles PlsOnn.Click
    PlsProcess(1)
  End Sub

  Private Sub PrcGrd_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles PrcGrd.CellBeginEdit
    ' Remembers the name before editing starts so that CellEndEdit can rename from it.
    If e.ColumnIndex = 2 Then OldNam = PrcGrd.Item(2, e.RowIndex).Value
  End Sub

  Private Sub PrcGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles PrcGrd.CellEndEdit
    ' Column 2 is the name column. The edited value goes to RenProcess with the remembered old
    ' name, and RenProcess ignores empty or case-only changes.
    If e.ColumnIndex = 2 Then
      Dim NewNam As Object = PrcGrd.Item(2, e.RowIndex).Value
      RenProcess(OldNam, NewNam)
      ActEdt.Regen()
    End If
  End Sub

  Private Sub PrcGrd_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles PrcGrd.CellMouseUp

    ' Only clicks in the check-box column on real rows count, because the header row has index -1.
    ' EndEdit commits the pending check so the recount sees the new value. The clicked row's
    ' layout, found through the ObjectId in its Tag, then gets TabSelected set to match.
    If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then

      SelCnt = 0
      PrcGrd.EndEdit()
      For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
        If PrcGrd.Item(0, i).Value = True Then SelCnt += 1
      Next

      Using Application.DocumentManager.MdiActiveDocument.LockDocument
        Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
          Dim rbtVal As ObjectId = CType(PrcGrd.Rows(e.RowIndex).Tag, ObjectId)
          CType(rbtVal.GetObject(OpenMode.ForWrite), Layout).TabSelected = CBool(PrcGrd.Item(0, e.RowIndex).Value)
          myT.Commit()
        End Using
      End Using

      SetButtons()

    End If

  End Sub

  Private Sub PltPre_Click(sender As Object, e As EventArgs) Handles PltPre.Click

    ' Makes each checked layout current in turn and previews it through the host's COM application
    ' object, obtained late-bound from the running instance named by ComAppString. The previously
    ' current layout is restored at the end.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Using lytMan As LayoutManager = LayoutManager.Current
        Dim actLyo As String = lytMan.CurrentLayout
        IsInit = True
        For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
          If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            lytMan.CurrentLayout = OldNam
            System.Runtime.InteropServices.Marshal.GetActiveObject(ComAppString(ActEdt)).ActiveDocument.Plot.DisplayPlotPreview(1)
          End If
        Next
        IsInit = False
        lytMan.CurrentLayout = actLyo
      End Using
    End Using

  End Sub

  Private Sub PltPlt_Click(sender As Object, e As EventArgs) Handles PltPlt.Click

    ' Uses the same switch-and-restore loop as PltPre_Click but plots to the device. DoEvents
    ' before and after lets the host process pending messages around each plot, and a failure on
    ' one layout is echoed while the loop continues.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Using lytMan As LayoutManager = LayoutManager.Current
        Dim actLyo As String = lytMan.CurrentLayout
        IsInit = True
        For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
          If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            lytMan.CurrentLayout = OldNam
            Try
              GenSystem.DoEvents()
              System.Runtime.InteropServices.Marshal.GetActiveObject(ComAppString(ActEdt)).ActiveDocument.Plot.PlotToDevice()
              GenSystem.DoEvents()
            Catch ex As Exception
              EchoString(ActEdt, "DS> Error Plotting Layout [" & OldNam & "]", True)
            End Try
          End If
        Next
        IsInit = False
        lytMan.CurrentLayout = actLyo
      End Using
    End Using

  End Sub

  Private Sub PltSet_Click(sender As Object, e As EventArgs) Handles PltSet.Click

    ' Collects the configuration names of the plot settings stored in the drawing, sorts them and
    ' lets the user pick one. The first settings object with that name is copied into each checked
    ' layout with CopyFrom, and the search then stops.
    Dim plcLst As New List(Of String)

    Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim oPltID As ObjectId = ActDbs.PlotSettingsDictionaryId
      Dim pltDic As DBDictionary = oPltID.GetObject(OpenMode.ForRead)
      For Each dicMbr As DictionaryEntry In pltDic
        Dim pltSet As PlotSettings = myT.GetObject(CType(dicMbr.Value, ObjectId), OpenMode.ForRead)
        plcLst.Add(pltSet.PlotConfigurationName)
      Next
      If plcLst.Count > 0 Then
        plcLst.Sort()
        Dim SndStr As String = SelectItem("Select Setup", GenStrings.ToDictionary(plcLst, ""), False)
        If GenStrings.IsValid(SndStr) Then
          For Each dicMbr As DictionaryEntry In pltDic
            Dim pltSet As PlotSettings = myT.GetObject(CType(dicMbr.Value, ObjectId), OpenMode.ForRead)
            ' If two settings share a configuration name, the name appears twice in the picker,
            ' and the first match in dictionary order is the one applied.
            If pltSet.PlotConfigurationName = SndStr Then
              Using Application.DocumentManager.MdiActiveDocument.LockDocument
                Using lytMan As LayoutManager = LayoutManager.Current
                  IsInit = True
                  For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
                    If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                      OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
                      Dim rboLay As ObjectId = lytMan.GetLayoutId(OldNam)
                      CType(myT.GetObject(rboLay, OpenMode.ForWrite), Layout).CopyFrom(pltSet)
                    End If
                  Next
                  IsInit = False
                End Using
              End Using
              Exit For
            End If
          Next
        End If
      Else
        MsgBox("No Plot Setups Found!", MsgBoxStyle.Exclamation, "ZalvaVio Layout Manager")
      End If
      ' The transaction is committed on every path, including when no settings exist or nothing
      ' was chosen.
      myT.Commit()
    End Using

  End Sub

  Private Sub SetCur_Click(sender As Object, e As EventArgs) Handles SetCur.Click
    ' Uses the row of the grid's current cell, not the checked rows, as the layout to make
    ' current.
    If Not (PrcGrd.CurrentCell Is Nothing) Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
      OldNam = PrcGrd.Item(2, PrcGrd.CurrentCell.RowIndex).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
      Using Application.DocumentManager.MdiActiveDocument.LockDocument
        LayoutManager.Current.CurrentLayout = OldNam
      End Using
    End If
  End Sub

  Private Sub ShoPre_Click(sender As Object, e As EventArgs) Handles ShoPre.Click
    ' Ignored during initialisation. Otherwise it shows or hides the preview column and refills
    ' the grid so that thumbnails, column width and row heights are rebuilt.
    If Not IsInit Then
      PrcGrd.Columns("ColPre").Visible = ShoPre.Checked
      ListFill()
    End If
  End Sub

  Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub

  Private Sub UpdFld_Click(sender As Object, e As EventArgs) Handles UpdFld.Click

    ' For every entity in each checked layout's block that reports fields, opens the field stored
    ' under ACAD_FIELD then TEXT in its extension dictionary and re-evaluates it. The entity is
    ' upgraded to write before the change, and the commit at the end keeps the new values.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim LayDic As DBDictionary = myT.GetObject(ActDbs.LayoutDictionaryId, OpenMode.ForRead)
        IsInit = True
        For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
          If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            LyoObj = myT.GetObject(CType(LayDic(OldNam), ObjectId), OpenMode.ForRead)
            Dim OldBtr As BlockTableRecord = myT.GetObject(LyoObj.BlockTableRecordId, OpenMode.ForRead)
            For Each objId As ObjectId In OldBtr
              Dim objEnt As Entity = myT.GetObject(objId, OpenMode.ForRead)
              If objEnt.HasFields Then
                objEnt.UpgradeOpen()
                Dim xten As DBDictionary = myT.GetObject(objEnt.ExtensionDictionary, OpenMode.ForRead)
                Dim xfld As DBDictionary = myT.GetObject(xten.GetAt("ACAD_FIELD"), OpenMode.ForRead)
                Dim newFld As Field = myT.GetObject(xfld.GetAt("TEXT"), OpenMode.ForWrite)
                objEnt.Visible = False
                newFld.Evaluate()
                objEnt.Visible = True
              End If
            Next
          End If
        Next
        IsInit = False
        myT.Commit()
      End Using
    End Using

  End Sub

  Private Sub VptLok_Click(sender As Object, e As EventArgs) Handles VptLok.Click
    VptProcess(True)
  End Sub

  Private Sub VptUnl_Click(sender As Object, e As EventArgs) Handles VptUnl.Click
    VptProcess(False)
  End Sub

  Private Sub ZomAll_Click(sender As Object, e As EventArgs) Handles ZomAll.Click
    ZomProcess("A")
  End Sub

  Private Sub ZomExt_Click(sender As Object, e As EventArgs) Handles ZomExt.Click
    ZomProcess("E")
  End Sub

  Private Sub CommandEnded(sender As Object, e As CommandEventArgs)
    ' LAYOUT_CONTROL can change which tabs are selected, so when it ends the grid's check boxes
    ' are re-read from TabSelected.
    If e.GlobalCommandName = "LAYOUT_CONTROL" Then GetTabControl()
  End Sub

  Private Sub DocActivated(sender As Object, e As DocumentCollectionEventArgs)
    ' Runs on every document switch and once at load, rebuilding the grid for whichever document
    ' is now active.
    ListFill()
    SetButtons()
  End Sub

  Private Sub DocDestroyed(sender As Object, e As DocumentCollectionEventArgs)
    ' Keyed by the active database's FingerprintGuid: the handler is removed only if that GUID was
    ' recorded in KeyLst when it was attached.
    If KeyLst.Contains(ActDbs.FingerprintGuid) Then
      RemoveHandler ActDoc.CommandEnded, AddressOf CommandEnded
      KeyLst.Remove(ActDbs.FingerprintGuid)
    End If
  End Sub

  Private Sub DocCreated(sender As Object, e As DocumentCollectionEventArgs)
    ' Attaches CommandEnded only if the active database's GUID is not yet in KeyLst, so repeated
    ' events never double the handler.
    If Not KeyLst.Contains(ActDbs.FingerprintGuid) Then
      AddHandler ActDoc.CommandEnded, AddressOf CommandEnded
      KeyLst.Add(ActDbs.FingerprintGuid)
    End If
  End Sub

  Private Sub EdtCasProcess(CasOpt As String)

    ' Renames each checked layout in place without collision checks and writes the new name
    ' straight into column 2, so no refill is needed. Option S upper-cases only the first
    ' character, so MAIN plan becomes Main plan; option T uses ProperCase and gives Main Plan.
    Dim ErrRen As Boolean = False
    IsInit = True
    For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
      If PrcGrd.Item(0, i).Value = True Then
        Dim NweNam As String = ""
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
        Dim CurNam As String = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
        Select Case CasOpt
          Case "U"
            NweNam = StrConv(CurNam, VbStrConv.Uppercase)
          Case "L"
            NweNam = StrConv(CurNam, VbStrConv.Lowercase)
          Case "S"
            NweNam = CurNam.Substring(0, 1).ToUpper & CurNam.Substring(1).ToLower
          Case "T"
            NweNam = StrConv(CurNam, VbStrConv.ProperCase)
        End Select
        Using Application.DocumentManager.MdiActiveDocument.LockDocument
          LayoutManager.Current.RenameLayout(CurNam, NweNam)
          ' ErrRen here only records that a rename was attempted, which decides whether the
          ' drawing is regenerated afterwards.
          ErrRen = True
        End Using
        PrcGrd.Item(2, i).Value = NweNam
      End If
    Next
    IsInit = False
    If ErrRen Then ActEdt.Regen()

  End Sub

  Private Sub GetTabControl()

    ' Copies each non-Model layout's TabSelected into the check box of the row whose name matches
    ' exactly.
    Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim LayDic As DBDictionary = ActDbs.LayoutDictionaryId.GetObject(OpenMode.ForRead)
      For Each dicEnt As DictionaryEntry In LayDic
        Dim laySel As Layout = myT.GetObject(CType(dicEnt.Value, ObjectId), OpenMode.ForRead)
        If laySel.LayoutName.ToUpper <> "MODEL" Then
          IsInit = True
          For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
            If PrcGrd.Item(2, i).Value = laySel.LayoutName Then
              PrcGrd.Item(0, i).Value = laySel.TabSelected
              Exit For
            End If
          Next
          IsInit = False
        End If
      Next
    End Using

    ' Lets pending window messages, such as repaints of the updated cells, be processed.
    GenSystem.DoEvents()

  End Sub

  Private Sub ListFill()

    ' Rebuilds the grid from scratch, so any check boxes not yet written to TabSelected are
    ' replaced by the drawing's state.
    PrcGrd.Rows.Clear()
    SelCnt = 0
    ' Thumbnail scale from the text box; 1.0 skips resizing, while 0.5 halves both dimensions.
    Dim prvFct As Double = GenStrings.ToDouble(PreScl.Text)

    Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim LayDic As DBDictionary = ActDbs.LayoutDictionaryId.GetObject(OpenMode.ForRead)
      For Each dicEnt As DictionaryEntry In LayDic
        Dim laySel As Layout = myT.GetObject(CType(dicEnt.Value, ObjectId), OpenMode.ForRead)
        ' Model space is excluded, and the name comparison ignores case.
        If laySel.LayoutName.ToUpper <> "MODEL" Then
          Dim Img As Bitmap = Nothing
          Try
            Img = laySel.Thumbnail
            If Not prvFct.Equals(1.0) Then
              Dim TmpImg As New Bitmap(CInt(Img.Width * prvFct), CInt(Img.Height * prvFct))
              Using TmpGrp As Graphics = Graphics.FromImage(TmpImg)
                TmpGrp.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
                TmpGrp.DrawImage(Img, New Rectangle(0, 0, TmpImg.Width, TmpImg.Height), 0, 0, Img.Width, Img.Height, GraphicsUnit.Pixel)
              End Using
              Img = TmpImg.Clone
            End If
          Catch ex As Exception
          End Try
          ' The tab order is formatted as three digits so that the text sort below matches numeric
          ' order, with 009 sorting before 010.
          Dim RowIdx As Integer = PrcGrd.Rows.Add(laySel.TabSelected, Format(laySel.TabOrder, "000"), laySel.LayoutName, Img)
          ' SelCnt counts layouts whose tab is selected, matching the check box value stored in
          ' column 0.
          SelCnt += IIf(laySel.TabSelected, 1, 0)
          PrcGrd.Rows(RowIdx).Tag = laySel.ObjectId
          ' With previews on, the preview column widens to the widest thumbnail seen and each row
          ' takes its image's height. With previews off, the image is still stored but sizes are
          ' left alone.
          If ShoPre.Checked AndAlso Not Img Is Nothing Then
            PrcGrd.Columns("ColPre").Width = Math.Max(PrcGrd.Columns("ColPre").Width, Img.Width)
            PrcGrd.Rows(RowIdx).Height = Img.Height
          End If
        End If
      Next
    End Using

    PrcGrd.Sort(PrcGrd.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
    ' Clears the current cell, then selects the row of the drawing's current layout, if one
    ' matches, and scrolls to it.
    PrcGrd.CurrentCell = Nothing

    Using lytMan As LayoutManager = LayoutManager.Current
      IsInit = True
      For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
        If PrcGrd.Item(2, i).Value = lytMan.CurrentLayout Then
          PrcGrd.Rows(i).Selected = True
          If PrcGrd.CurrentCell IsNot Nothing Then PrcGrd.FirstDisplayedCell = PrcGrd.CurrentCell
          Exit For
        End If
      Next
      IsInit = False
    End Using

  End Sub

  Private Sub LyoChanged(sender As Object, e As LayoutEventArgs)
    ' Refreshes for any layout event unless a batch operation has raised IsInit.
    If Not IsInit Then
      ListFill()
      SetButtons()
    End If
  End Sub

  Private Sub LyoRenamed(sender As Object, e As LayoutRenamedEventArgs)
    LyoChanged(Nothing, Nothing)
  End Sub

  Private Function LyoGrdSelected() As List(Of String)
    ' Returns the names of checked rows in grid order, or an empty list when nothing is checked.
    Dim rslVal As New List(Of String)
    IsInit = True
    For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
      If PrcGrd.Item(0, i).Value = True Then rslVal.Add(PrcGrd.Item(2, i).Value)
    Next
    IsInit = False
    Return rslVal
  End Function

  Private Function LyoGrdChecked() As Integer
    ' Returns the index of the first checked row, or -1 when no row is checked.
    Dim rtnVal As Integer = -1
    IsInit = True
    For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
      If PrcGrd.Item(0, i).Value = True Then
        rtnVal = i
        Exit For
      End If
    Next
    IsInit = False
    Return rtnVal
  End Function

  Private Sub LyoGrdOrder()

    ' Renumbers every row 001, 002 and so on by its current grid position and writes the same
    ' number to the layout's TabOrder, so the drawing's tabs follow the grid. All check boxes are
    ' cleared and SelCnt is zeroed, which disables the selection buttons until rows are checked
    ' again.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim LayDic As DBDictionary = ActDbs.LayoutDictionaryId.GetObject(OpenMode.ForRead)
        IsInit = True
        For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
          PrcGrd.Item(0, i).Value = False
          PrcGrd.Item(1, i).Value = Format(i + 1, "000")
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
          OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
          ' Layouts are looked up by name in the layout dictionary, so column 2 must hold existing
          ' names exactly.
          LyoObj = myT.GetObject(CType(LayDic(OldNam), ObjectId), OpenMode.ForWrite)
          LyoObj.TabOrder = i + 1
        Next
        SelCnt = 0
        SetButtons()
        IsInit = False
        myT.Commit()
        ActEdt.Regen()
      End Using
    End Using

  End Sub

  Private Sub PlsProcess(SetVal As Integer)

    ' Makes each checked layout current before setting PSLTSCALE, so the variable is set while
    ' that layout is active. The previously current layout is restored afterwards.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Using lytMan As LayoutManager = LayoutManager.Current
        Dim actLyo As String = lytMan.CurrentLayout
        IsInit = True
        For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
          If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            lytMan.CurrentLayout = OldNam
            Application.SetSystemVariable("PSLTSCALE", CStr(SetVal))
          End If
        Next
        IsInit = False
        lytMan.CurrentLayout = actLyo
      End Using
    End Using

  End Sub

  Private Sub PreScl_Click(sender As Object, e As EventArgs) Handles PreScl.Click
  End Sub

  ''' <summary>
  ''' The OldNam parameter shadows the field of the same name. A rename that throws shows a message
  ''' box instead of propagating.
  ''' </summary>
  Private Sub RenProcess(OldNam As String, NewNam As String)

    If GenStrings.IsValid(OldNam) AndAlso GenStrings.IsValid(NewNam) Then
      If NewNam.ToUpper <> OldNam.ToUpper Then
        Using lytMan As LayoutManager = LayoutManager.Current
          Using Application.DocumentManager.MdiActiveDocument.LockDocument
            Try
              lytMan.RenameLayout(OldNam, NewNam)
            Catch ex As Exception
              MsgBox("Error Renaming Layout", MsgBoxStyle.Exclamation, "ZalvaVio")
            End Try
          End Using
        End Using
      End If
    End If

  End Sub

  Private Sub SetButtons()
    ' With zero checked rows, every selection-based action is disabled; with one, all are enabled
    ' including single rename; with more than one, all but rename are enabled. OrdRev is only ever
    ' switched on here, never off.
    If SelCnt = 0 Then
      CreCpy.Enabled = False
      EdtRen.Enabled = False
      EdtCas.Enabled = False
      EdtRep.Enabled = False
      EdtPre.Enabled = False
      EdtSeq.Enabled = False
      PltSet.Enabled = False
      PltPre.Enabled = False
      PltPlt.Enabled = False
      VptLok.Enabled = False
      VptUnl.Enabled = False
      EdtDel.Enabled = False
      PlsOnn.Enabled = False
      PlsOff.Enabled = False
      ZomAll.Enabled = False
      ZomExt.Enabled = False
    Else
      If SelCnt = 1 Then
        EdtRen.Enabled = True
      Else
        EdtRen.Enabled = False
      End If
      CreCpy.Enabled = True
      EdtCas.Enabled = True
      EdtRep.Enabled = True
      EdtPre.Enabled = True
      EdtSeq.Enabled = True
      OrdRev.Enabled = True
      PltSet.Enabled = True
      PltPre.Enabled = True
      PltPlt.Enabled = True
      VptLok.Enabled = True
      VptUnl.Enabled = True
      EdtDel.Enabled = True
      PlsOnn.Enabled = True
      PlsOff.Enabled = True
      ZomAll.Enabled = True
      ZomExt.Enabled = True
    End If
  End Sub

  Private Sub SetTabControl()

#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
    ' Does the reverse of GetTabControl: writes each row's check box into the matching layout's
    ' TabSelected, opening every layout for write, then commits and regenerates.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
    Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim LayDic As DBDictionary = ActDbs.LayoutDictionaryId.GetObject(OpenMode.ForRead)
      For Each dicEnt As DictionaryEntry In LayDic
        Dim laySel As Layout = myT.GetObject(CType(dicEnt.Value, ObjectId), OpenMode.ForWrite)
        If laySel.LayoutName.ToUpper <> "MODEL" Then
          IsInit = True
          For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
            If PrcGrd.Item(2, i).Value = laySel.LayoutName Then
              laySel.TabSelected = PrcGrd.Item(0, i).Value
              Exit For
            End If
          Next
          IsInit = False
        End If
      Next
      myT.Commit()
    End Using
    End Using
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
    ActEdt.Regen()

  End Sub

  Private Sub VptProcess(LokVal As Boolean)

    ' Locks or unlocks the display of every viewport in each checked layout. Viewports on layers
    ' that LayerLockedX reports as locked are left unchanged, and their layer is echoed to the
    ' command line.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Dim ActDtb As Database = Application.DocumentManager.MdiActiveDocument.Database
      Using myT As Transaction = ActDtb.TransactionManager.StartTransaction
        Dim LayDic As DBDictionary = myT.GetObject(ActDtb.LayoutDictionaryId, OpenMode.ForRead)
        IsInit = True
        For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
          If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            LyoObj = myT.GetObject(CType(LayDic(OldNam), ObjectId), OpenMode.ForRead)
            Dim OldBtr As BlockTableRecord = myT.GetObject(LyoObj.BlockTableRecordId, OpenMode.ForRead)
            For Each ObjId As ObjectId In OldBtr
              Dim objEnt As Entity = myT.GetObject(ObjId, OpenMode.ForRead)
              If TypeOf (objEnt) Is Viewport Then
                Dim ObjVpt As Viewport = objEnt
                If Not LayerLockedX(ObjVpt.Layer) Then
                  ObjVpt.UpgradeOpen()
                  ObjVpt.Locked = LokVal
                Else
                  EchoString(ActEdt, "DS> Cannot change viewport, layer " & ObjVpt.Layer & " is locked!", True)
                End If
              End If
            Next
          End If
        Next
        IsInit = False
        myT.Commit()
      End Using
    End Using

  End Sub

  Private Sub ZomProcess(ZomTyp As String)

    ' Switches to each checked layout and zooms it to all (A) or to extents (E), then returns to
    ' the layout that was current. Any other letter only switches layouts.
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
      Using lytMan As LayoutManager = LayoutManager.Current
        Dim actLyo As String = lytMan.CurrentLayout
        IsInit = True
        For i As Integer = 0 To PrcGrd.RowCount - 1 Step 1
          If PrcGrd.Item(0, i).Value = True Then
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            OldNam = PrcGrd.Item(2, i).Value
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' may be null.
            lytMan.CurrentLayout = OldNam
            Select Case ZomTyp
              Case "A"
                ZoomAll(ActEdt)
              Case "E"
                ZoomExtents(ActEdt)
            End Select
          End If
        Next
        IsInit = False
        lytMan.CurrentLayout = actLyo
      End Using
    End Using

  End Sub

End Class
