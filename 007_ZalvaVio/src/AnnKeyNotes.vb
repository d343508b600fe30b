' Provides a keynote palette: rows of code, description and group are loaded from an XML data file
' and shown in DatGrd, filtered by group, and the chosen row's code or description is placed in
' the drawing as a block attribute, a multileader or MText. CSV, KDS and KEY text files are first
' converted to that XML format and then loaded. A second tab scans the drawing for keynotes that
' are already placed and lists the matching codes in PrcGrd. From the checked rows it builds
' WrkGrd for export or for a drawing table. WrkTbl is the shared table behind DatGrd and is also
' the code source for the scan, UseCol picks which column feeds the placement text, and LodAct
' mutes grid events while FileLoad rebuilds the grid. Settings and the last file are read from the
' registry on load and written back when the form's handle is destroyed.
Imports System.IO
Imports System.Text
Imports System.Xml

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports DotNetSupp

''' <summary>
''' The handlers bind to the form's controls through Handles clauses, so each control must keep the
''' exact name used here.
''' </summary>
Public Class AnnKeyNotes
    ''' <summary>
    ''' Index of the DatGrd column copied into PlcTxt: 0 takes CODE and 1 takes DESCRIPTION. It is
    ''' set by LabelMethodChanged and also decides whether placed MText gets a width.
    ''' </summary>
    Private UseCol As Integer = 0
    ''' <summary>
    ''' Path of the data file loaded or saved last. It pre-fills the save dialog and is stored in
    ''' the registry, so the next session reopens it.
    ''' </summary>
    Private LstFil As String = ""
    ''' <summary>
    ''' True only while FileLoad rebinds the grid, so RowEnter and the group filter ignore the
    ''' events that the rebinding raises.
    ''' </summary>
    Private LodAct As Boolean = False
    ''' <summary>
    ''' Serves both as the registry key for this form's settings and as the help topic.
    ''' </summary>
    Private ObjKey As String = "AnnKeyNot"
    ''' <summary>
    ''' Keynote grid built by PrcGen from the checked scan rows. PrcTbl expects PrcGen to have built
    ''' it, and PrcGen is where PrcTbl's button gets enabled.
    ''' </summary>
    Private WrkGrd As DataGridView = Nothing
    ''' <summary>
    ''' Table bound to DatGrd with CODE, DESCRIPTION and GROUP string columns. DatNew and FileLoad
    ''' replace it, DatSav writes it, and PrcCol reads it as the list of known codes.
    ''' </summary>
    Private WrkTbl As System.Data.DataTable = Nothing
    '
Private Sub BlkLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlkLst.SelectedIndexChanged
    '
    If CmdOpt.Text.Contains("Block") = False Then
        '
        CmdOpt.Text = "Block"
        '

    End If
    '
End Sub
''' <summary>
''' Refills BlkLst with the block definitions whose tag list contains KEYNOTE; the transaction only
''' reads and is then committed. DocChanged also runs this whenever another drawing becomes current.
''' Selecting the first entry fires BlkLst's selection handler, which switches CmdOpt to Block
''' unless its text already contains Block. For example, LeaderBlock is kept, while Mtext or
''' LeaderText become Block.
''' </summary>
Private Sub BlkRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkRef.Click
    '
    BlkLst.Items.Clear()
    '
    Using D As Transaction = ActDbs.TransactionManager.StartTransaction
        '
        For Each Itm As String In BlockList(ActDbs, False, False)
            '
            If BlockRecByName(ActDbs, Itm, OpenMode.ForRead).TagList.Contains("KEYNOTE") Then BlkLst.Items.Add(Itm)
            '
        Next
        '
        D.Commit()
        '
    End Using
    '
    If BlkLst.Items.Count > 0 Then BlkLst.SelectedIndex = 0
    '
End Sub
''' <summary>
''' Places the text from PlcTxt in the form chosen by CmdOpt. Block inserts the selected definition
''' at a picked point with its KEYNOTE attribute filled. LeaderBlock and LeaderText draw a two-point
''' multileader that carries the block or the text. Mtext places rotated MText. All database writes
''' happen while the document lock from the Using block is held.
''' </summary>
Private Sub CmdPrc_Click(sender As Object, e As EventArgs) Handles CmdPrc.Click
    '
    Dim WrkStr As String = PlcTxt.Text
    '
    If WrkStr.IsValid = False Then Exit Sub
    '
    AppActivate(ActEdt.Caption)
    '
    Dim WrkTxt As Double = Application.GetSystemVariable("TEXTSIZE")
    ' Block scale falls back to DIMSCALE, and a numeric BlkScl entry overrides it. For example,
    ' BlkScl 48 inserts at scale 48, while the registry default text DIMSCALE is not numeric and
    ' so keeps the system value.
    Dim WrkScl As Double = Application.GetSystemVariable("DIMSCALE")
    '
    If IsNumeric(BlkScl.Text) Then WrkScl = BlkScl.Text.ToDouble
    '
    Using Application.DocumentManager.MdiActiveDocument.LockDocument
        '
        AppActivate(ActEdt.Caption)
        '
        Select Case CmdOpt.Text
            '
            Case "Block"
                '
                If BlkLst.Text.IsValid Then
                    '
                    Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> Insertion Point:")
                    Dim PntRes As PromptPointResult = ActEdt.GetPoint(PntOpt)
                    ' Cancelling the pick exits the Select before any transaction starts, so
                    ' nothing is inserted.
                    If PntRes.Status <> PromptStatus.OK Then Exit Select
                    '
                    Using T As Transaction = ActDbs.TransactionManager.StartTransaction
                        '
                        Dim AttDic As New Dictionary(Of String, String)
                        ' Only the KEYNOTE tag is given a value; the insert uses rotation 0 and
                        ' the scale worked out above.
                        AttDic.Add("KEYNOTE", WrkStr)
                        Dim WrkBlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkLst.Text, OpenMode.ForWrite)
                        ActSpc.AddInsert(WrkBlkRec, PntRes.Value, WrkScl, 0, AttDic)
                        T.Commit()
                        '
                    End Using
                    '
                Else
                    '
                    MsgBox("No Block Definition Selected", vbExclamation Or vbOKOnly, "ZalvaVio Keynotes")
                    Exit Select
                    '
                End If
                '
            Case "LeaderBlock", "LeaderText"

                ' Both leader modes share the same two picks: the first becomes the first leader
                ' vertex, and the second, rubber-banded from it, becomes the last vertex.
                Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> First Point:")
                Dim PntRes As PromptPointResult = ActEdt.GetPoint(PntOpt)
                ' Cancelling either pick exits the Select, so no leader is created.
                If PntRes.Status <> PromptStatus.OK Then Exit Select
                '
                Dim Pt2Opt As New PromptPointOptions(vbCrLf & "DS> Second Point:")
                Pt2Opt.UseBasePoint = True
                Pt2Opt.BasePoint = PntRes.Value
                Dim Pt2Res As PromptPointResult = ActEdt.GetPoint(Pt2Opt)
                If Pt2Res.Status <> PromptStatus.OK Then Exit Select
                '
                Dim CurDwg As Document = Application.DocumentManager.MdiActiveDocument
                ' Works on the current MDI document's database directly and writes into whichever
                ' space is current there.
                Dim CurDbs As Database = CurDwg.Database
                '
                Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
                    '
                    Dim CurBlkTbl As BlockTable
                    Dim CurBlkRec As BlockTableRecord
                    ' The block table is opened only so that the name in BlkLst can be resolved
                    ' when the leader carries block content.
                    CurBlkTbl = CurTrn.GetObject(CurDbs.BlockTableId, OpenMode.ForRead)
                    CurBlkRec = CurTrn.GetObject(CurDbs.CurrentSpaceId, OpenMode.ForWrite)
                    '
                    Dim NewLed As New MLeader()
                    '
                    NewLed.SetDatabaseDefaults(CurDbs)
                    ' A leader cluster is added first and a leader line inside it; the returned
                    ' indices tie the two vertices to that line.
                    Dim NewLdr As Integer = NewLed.AddLeader()
                    Dim NewLdl As Integer = NewLed.AddLeaderLine(NewLdr)
                    '
                    Dim FstPnt As Point3d = PntRes.Value
                    Dim SecPnt As Point3d = Pt2Res.Value
                    NewLed.AddFirstVertex(NewLdl, FstPnt)
                    NewLed.AddLastVertex(NewLdl, SecPnt)
                    '
                    If CmdOpt.Text = "LeaderText" Then
                        '
                        NewLed.ContentType = ContentType.MTextContent
                        '
                        Dim NewMtx As New MText
                        '
                        NewMtx.SetDatabaseDefaults()
                        ' The keynote string is used unchanged as the MText contents, so any MText
                        ' formatting codes in it take effect.
                        NewMtx.Contents = WrkStr
                        NewLed.MText = NewMtx
                        NewMtx.Dispose()
                        '
                    ElseIf CurBlkTbl.Has(BlkLst.Text) Then
                        '
                        NewLed.ContentType = ContentType.BlockContent
                        ' Uses the definition selected in BlkLst. When BlkLst names no block in
                        ' this drawing, neither branch runs and the leader keeps the content set
                        ' by SetDatabaseDefaults.
                        NewLed.BlockContentId = CurBlkTbl(BlkLst.Text)
                        Dim CurBlkDef As BlockTableRecord = CurTrn.GetObject(NewLed.BlockContentId, OpenMode.ForRead)
                        Dim BlkPos As Point3d = NewLed.BlockPosition
                        ' Displacement from the origin to the leader's block position, used to
                        ' move each attribute definition from block space to where the block sits.
                        Dim BlkMat As Matrix3d = Matrix3d.Displacement(BlkPos.GetAsVector())
                        '
                        For Each ObjId As ObjectId In CurBlkDef
                            '
                            Dim WrkEnt As Entity = CurTrn.GetObject(ObjId, OpenMode.ForWrite)
                            ' Only attribute definitions can supply attributes; for any other
                            ' geometry the TryCast yields Nothing and the entity is skipped.
                            Dim CurAttDef As AttributeDefinition = TryCast(WrkEnt, AttributeDefinition)
                            '
                            If CurAttDef IsNot Nothing Then
                                '
                                If CurAttDef.Tag.ToUpper = "KEYNOTE" Then
                                    '
                                    Dim AttRef As New AttributeReference()
                                    ' The attribute is built from its definition, moved by the
                                    ' same displacement and given the keynote text. It is then
                                    ' attached to the leader under the definition's id. The tag
                                    ' comparison above ignores case.
                                    AttRef.SetAttributeFromBlock(CurAttDef, BlkMat)
                                    AttRef.Position = CurAttDef.Position.TransformBy(BlkMat)
                                    AttRef.TextString = WrkStr
                                    NewLed.SetBlockAttribute(ObjId, AttRef)
                                    '
                                End If
                                '
                            End If
                            '
                        Next
                        '
                    End If
                    '
                    CurBlkRec.AppendEntity(NewLed)
                    ' The leader has to be appended to the current space and registered with the
                    ' transaction before Commit, otherwise it is not saved.
                    CurTrn.AddNewlyCreatedDBObject(NewLed, True)
                    '
                    CurTrn.Commit()
                    '
                End Using
                '
            Case "Mtext"
                '
                Dim OrtVar As Integer = Application.GetSystemVariable("ORTHOMODE")
                ' Echo is turned off and ortho on, so the second pick is held to the orthogonal
                ' directions. The previous ORTHOMODE kept in OrtVar is restored after the prompts
                ' whether they succeed or not.
                Application.SetSystemVariable("CMDECHO", 0)
                Application.SetSystemVariable("ORTHOMODE", 1)
                '
                Dim FilOpt As New PromptPointOptions(vbCrLf & "DS> Upper Left Corner of Mtext:")
                ' The first pick becomes the MText location; the second, drawn from it, sets the
                ' rotation and possibly the width.
                Dim FilRes As PromptPointResult = ActEdt.GetPoint(FilOpt)
                If FilRes.Status = PromptStatus.OK Then
                    '
                    Dim WrkOpt As New PromptPointOptions(vbCrLf & "DS> Second Point to determine Rotation & Width:")
                    WrkOpt.UseBasePoint = True
                    WrkOpt.BasePoint = FilRes.Value
                    Dim WrkRes As PromptPointResult = ActEdt.GetPoint(WrkOpt)
                    '
                    If WrkRes.Status = PromptStatus.OK Then
                        '
                        Dim CurDbs As Database = Application.DocumentManager.MdiActiveDocument.Database
                        '
                        Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
                            '
                            Dim msPsTR As BlockTableRecord = CurTrn.GetObject(CurDbs.CurrentSpaceId, OpenMode.ForWrite)
                            Using NewMtx As New MText
                                '
                                NewMtx.SetDatabaseDefaults(CurDbs)
                                NewMtx.Contents = WrkStr
                                '
                                NewMtx.Location = FilRes.Value
                                ' The width is the pick distance only when descriptions are placed
                                ' (UseCol 1); codes get width 0, which leaves the MText unwrapped.
                                ' For example, picks 5 units apart in description mode give a
                                ' 5-unit-wide column.
                                NewMtx.Width = IIf(UseCol = 1, Distance(FilRes.Value, WrkRes.Value, False), 0#)
                                ' Rotation is the angle from the first pick to the second, as
                                ' returned by AngleMath.
                                NewMtx.Rotation = AngleMath(FilRes.Value, WrkRes.Value)
                                '
                                msPsTR.AppendEntity(NewMtx)
                                CurTrn.AddNewlyCreatedDBObject(NewMtx, True)
                                CurTrn.Commit()
                                '
                            End Using
                            '
                        End Using
                        '
                    End If
                    '
                End If
                '
                Application.SetSystemVariable("ORTHOMODE", OrtVar)
                Application.SetSystemVariable("CMDECHO", 1)
                '
            Case Else
                '
        End Select
        '
        ActEdt.ShowPrompt
        '
    End Using
    '
End Sub
Private Sub DatExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatExl.Click
    '
    SendToExcel(DatGrd, False)
    '
End Sub
Private Sub DatExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatExp.Click
    '
    SendToFile(DatGrd)
    '
End Sub
''' <summary>
''' Edited cells turn red to mark changes that are not yet saved; DatSav sets every cell back to
''' ControlText after writing the file.
''' </summary>
Private Sub DatGrd_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DatGrd.CellEndEdit
    '
    DatGrd.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
    '
End Sub
''' <summary>
''' Copies the entered row's code or description, chosen by UseCol, into PlcTxt, which CmdPrc then
''' places. It is ignored during FileLoad. Any failure while reading the cell clears the text
''' instead, such as a DBNull value or the Nothing argument passed from the group filter.
''' </summary>
Private Sub DatGrd_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DatGrd.RowEnter
    '
    If LodAct = False Then
        '
        Try
            PlcTxt.Text = DatGrd(UseCol, e.RowIndex).Value
        Catch ex As Exception
            PlcTxt.Text = ""
        End Try
        '
    End If
    '
End Sub
''' <summary>
''' Imports keynotes from CSV, the KDS list format or the KEY text format into a
''' CODE/DESCRIPTION/GROUP table. That table is written as XML next to the source file and then
''' loaded like any data file. The output name ends in .kds.xml so that DatOpn's filter finds it.
''' </summary>
Private Sub DatImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatImp.Click
    '
    Using ImpFdg As New OpenFileDialog
        '
        ImpFdg.Filter = "All Supported Formats|*.kds;*.key;*.csv|Comma Delimited Ascii (*.csv)|*.csv|Keynotes Data Legacy (*.kds)|*.kds|Ketiv Keynotes Format (*.key)|*.key"
        ImpFdg.Title = "Select File"
        ImpFdg.InitialDirectory = ActEdt.Prefix
        '
        If ImpFdg.ShowDialog() = DialogResult.OK Then
            '
            DoEvents()
            '
            Dim LodFil As String = ImpFdg.FileName
            '
            Dim LodTbl As New System.Data.DataTable
            LodTbl.Columns.Add("CODE", GetType(String))
            LodTbl.Columns.Add("DESCRIPTION", GetType(String))
            LodTbl.Columns.Add("GROUP", GetType(String))
            ' WriteXml needs a table name, and FileLoad reads the file back into a table named
            ' KEYNOTES.
            LodTbl.TableName = "KEYNOTES"
            '
            ' .CSV IMPORT
            '
            Select Case Path.GetExtension(LodFil).ToUpper
                '
                Case ".CSV"
                    '
                    Dim DtbCsv As New System.Data.DataTable
                    ' LoadCSV fills DtbCsv. Its first two columns map to CODE and DESCRIPTION and
                    ' a third, when present, to GROUP; any further columns are dropped.
                    LoadCSV(DtbCsv, LodFil)
                    '
                    For Each ImpRow As DataRow In DtbCsv.Rows
                        '
                        Dim LodRow As DataRow = LodTbl.Rows.Add
                        LodRow("CODE") = ImpRow(0)
                        LodRow("DESCRIPTION") = ImpRow(1)
                        If DtbCsv.Columns.Count > 2 Then LodRow("GROUP") = ImpRow(2)
                    Next
                    ' Cuts the three extension letters but keeps the dot, so keys.csv becomes
                    ' keys. and then keys.kds.xml; a KDS file instead just gains .xml, giving
                    ' keys.kds.xml.
                    LodFil = LodFil.Substring(0, LodFil.Length - 3)
                    LodFil &= "kds.xml"
                    '
                Case ".KDS"
                    '
                    Using LodRdr As New StreamReader(LodFil, System.Text.Encoding.Default)
                        '
                        If LodRdr.ReadLine = "TP60KEY" Then
                            '
                            LodRdr.ReadLine()
                            ' A TP60KEY header line is followed by two skipped lines, and the
                            ' fourth line holds every record in one parenthesised list. A file
                            ' without the header yields an empty table.
                            LodRdr.ReadLine()
                            Dim LodStr As String = LodRdr.ReadLine.Trim
                            ' Removes two characters at each end and turns each ") (" into a
                            ' separator. For example, (("1" "Wall" "A") ("2" "Door" "B")) becomes
                            ' "1" "Wall" "A"¦"2" "Door" "B", which is two records.
                            LodStr = LodStr.Substring(2, LodStr.Length - 4)
                            LodStr = LodStr.Replace(") (", "¦")
                            '
                            Dim StrLst As New List(Of String)(LodStr.Split("¦"c))
                            ' Each record loses its first and last quote, and each
                            ' quote-space-quote becomes a separator. So "1" "Wall" "A" gives 1,
                            ' Wall and A as code, description and group.
                            For Each WrkStr As String In StrLst
                                '
                                WrkStr = WrkStr.Substring(1, WrkStr.Length - 2)
                                WrkStr = WrkStr.Replace(""" """, "¦")
                                '
                                Dim RowStr As New List(Of String)(WrkStr.Split("¦"c))
                                Dim LodRow As DataRow = LodTbl.Rows.Add
                                LodRow("CODE") = RowStr(0)
                                LodRow("DESCRIPTION") = RowStr(1)
                                LodRow("GROUP") = RowStr(2)
                                '
                            Next
                            '
                        End If
                        LodRdr.Close()
                        '
                    End Using
                    '
                    LodFil &= ".xml"
                    '
                Case ".KEY"
                    '
                    Dim LodGrp As String = ""
                    ' KEY files are read line by line: CurRow is the record that later text lines
                    ' extend, and LodGrp is the group given to each new record.
                    Dim CurRow As DataRow = Nothing
                    '
                    Using LodRdr As New StreamReader(LodFil, System.Text.Encoding.Default)
                        '
                        While LodRdr.Peek >= 0
                            '
                            Dim LodStr As String = LodRdr.ReadLine.Trim
                            ' Lines that fail IsValid after trimming are skipped.
                            If LodStr.IsValid Then
                                '
                                If LodStr.StartsWith("**") = True Then
                                    '
                                    Dim WrkStr As String = LodStr.Substring(2)
                                    ' A third * after the ** marker makes the line ignored. A
                                    ' numeric remainder starts a new record in the current group,
                                    ' and any other remainder becomes the group for the records
                                    ' that follow. For example, **Finishes, **101, Paint, two
                                    ' coats gives code 101 in group Finishes with description
                                    ' Paint two coats.
                                    If WrkStr.StartsWith("*") = False Then
                                        '
                                        If IsNumeric(WrkStr) Then
                                            CurRow = LodTbl.Rows.Add
                                            CurRow("CODE") = WrkStr
                                            CurRow("DESCRIPTION") = ""
                                            CurRow("GROUP") = LodGrp
                                        Else
                                            LodGrp = WrkStr
                                        End If
                                        '
                                    End If
                                    '
                                ElseIf CurRow IsNot Nothing Then
                                    '
                                    Dim DesStr As Object = CurRow("DESCRIPTION")
                                    ' Continuation lines are joined with one space, added only
                                    ' when the description so far passes IsValid, so the first
                                    ' line gets no leading space. Text before the first numeric
                                    ' code line is dropped because CurRow is still Nothing.
                                    DesStr &= IIf(CStr(DesStr).IsValid, " ", "")
                                    DesStr &= LodStr
                                    CurRow("DESCRIPTION") = DesStr
                                    '
                                End If
                                '
                            End If
                            '
                        End While
                        '
                        LodRdr.Close()
                        '
                    End Using
                    '
                    LodFil = LodFil.Substring(0, LodFil.Length - 3)
                    ' Same renaming as the CSV case: keys.key becomes keys.kds.xml.
                    LodFil &= "kds.xml"
                    '
                Case Else
                    '
            End Select
            '
            LodTbl.TableName = "KEYNOTES"
            ' The converted table is written even when no rows were read. It is then reloaded
            ' through FileLoad, so the grid, the group list and LstFil all point at the new file.
            LodTbl.WriteXml(LodFil)
            FileLoad(LodFil)
            '
            MsgBox("File [" & LodFil & "] Created & Loaded.", vbInformation Or vbOKOnly, Text)
            '
        End If
        '
    End Using
    '
End Sub
''' <summary>
''' Filters DatGrd by the chosen group: * shows every row, and any other value shows only rows whose
''' GROUP text matches exactly. The filter is skipped while FileLoad is running.
''' </summary>
Private Sub DatGrp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatGrp.SelectedIndexChanged
    '
    If LodAct = False Then
        '
        Cursor = Cursors.WaitCursor
        ' The new-row placeholder is switched off so the loop covers only data rows. The current
        ' cell is cleared because the grid will not hide the row that holds it.
        DatGrd.SuspendLayout()
        DatGrd.AllowUserToAddRows = False
        DatGrd.CurrentCell = Nothing
        '
        If DatGrp.Text = "*" Then
            '
            For I = 0 To DatGrd.RowCount - 1
                '
                DatGrd.Rows(I).Visible = True
                '
            Next
            '
        Else
            '
            For I = 0 To DatGrd.RowCount - 1
                '
                DatGrd.Rows(I).Visible = IIf(DatGrp.Text = System.Convert.ToString(DatGrd("GROUP", I).Value), True, False)
                '
            Next
            '
        End If
        '
        DatGrd.AllowUserToAddRows = True
        ' The current cell moves to the first displayed cell. The explicit RowEnter call with
        ' Nothing arguments then lands in its Catch and clears PlcTxt.
        DatGrd.CurrentCell = DatGrd.FirstDisplayedCell
        DatGrd.ResumeLayout()
        Cursor = Cursors.Default
        '
        DatGrd_RowEnter(Nothing, Nothing)
        '
    End If
    '
End Sub
''' <summary>
''' Starts an empty table with the three standard columns and binds it. CODE and GROUP are sized to
''' their content, and DESCRIPTION fills the remaining width and wraps. No TableName is set here;
''' DatSav sets it before writing.
''' </summary>
Private Sub DatNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatNew.Click
    '
    WrkTbl = New System.Data.DataTable
    WrkTbl.Columns.Add("CODE", GetType(String))
    WrkTbl.Columns.Add("DESCRIPTION", GetType(String))
    WrkTbl.Columns.Add("GROUP", GetType(String))
    '
    DatGrd.SuspendLayout()
    DatGrd.DataSource = WrkTbl
    '
    DatGrd.Columns("CODE").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
    '
    DatGrd.Columns("DESCRIPTION").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    DatGrd.Columns("DESCRIPTION").DefaultCellStyle.WrapMode = DataGridViewTriState.True
    '
    DatGrd.Columns("GROUP").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
    '
    DatGrd.ResumeLayout()
    '
End Sub
''' <summary>
''' Opens an existing .kds.xml file, starting in the folder given by ActEdt.Prefix, and hands it to
''' FileLoad.
''' </summary>
Private Sub DatOpn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatOpn.Click
    '
    Dim OpnFdg As New OpenFileDialog()
    '
    OpnFdg.Filter = "Key Data Source (*.kds.xml)|*.kds.xml"
    OpnFdg.Title = "Select File"
    OpnFdg.InitialDirectory = ActEdt.Prefix
    '
    If OpnFdg.ShowDialog() = DialogResult.OK Then FileLoad(OpnFdg.FileName)
    '
End Sub
Private Sub DatPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatPrt.Click
    '
    SendToBrowser(DatGrd)
    '
End Sub
''' <summary>
''' Writes WrkTbl as XML to the chosen file and keeps that path in LstFil. Every cell then returns
''' to the normal text colour, which clears the red edit markers.
''' </summary>
Private Sub DatSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatSav.Click
    '
    Using ExpFdg As New SaveFileDialog
        '
        ExpFdg.Filter = "Key Data Source (*.kds.xml)|*.kds.xml"
        ExpFdg.Title = "Specify File"
        ExpFdg.FileName = LstFil
        '
        If ExpFdg.ShowDialog() = DialogResult.OK Then
            '
            LstFil = ExpFdg.FileName
            ' DataTable.WriteXml fails without a TableName, and tables created by DatNew have none
            ' until this line.
            WrkTbl.TableName = "KEYNOTES"
            '
            WrkTbl.WriteXml(LstFil)
            '
            For I = 0 To DatGrd.RowCount - 1
                '
                For J = 0 To DatGrd.ColumnCount - 1
                    '
                    DatGrd.Item(J, I).Style.ForeColor = SystemColors.ControlText
                    '
                Next
                '
            Next
            '
        End If
        '
    End Using
    '
End Sub
Private Sub DatTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatTbl.Click
    '
    SendToTable(DatGrd)
    '
End Sub
Private Sub DatWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatWrd.Click
    '
    SendToWord(DatGrd, False)
    '
End Sub
''' <summary>
''' Shows or hides the GROUP column; FileLoad applies the same setting again after each rebind.
''' </summary>
Private Sub GrpSho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpSho.Click
    '
    DatGrd.Columns("GROUP").Visible = GrpSho.Checked
    '
End Sub
''' <summary>
''' Makes UseCod and UseDes behave as an exclusive pair: both are cleared, the clicked one is
''' checked, and UseCol follows with 0 for code and 1 for description. The sender is late bound, so
''' the handler relies on it having a Checked property.
''' </summary>
Private Sub LabelMethodChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseCod.Click, UseDes.Click
    '
    UseCod.Checked = False
    UseDes.Checked = False
    '
    sender.Checked = True
    '
    If UseCod.Checked Then
        '
        UseCol = 0
        '
    ElseIf UseDes.Checked Then
        '
        UseCol = 1
        '
    End If
    '
End Sub
''' <summary>
''' Unhooks the document-switch handler added in MainForm_Load, so the closed form stops receiving
''' those events. It then saves the control settings and LstFil under ObjKey for the next load.
''' </summary>
Private Sub MainForm_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
    '
    RemoveHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
    '
    RegPutValue("ZalvaVio", ObjKey, "BlkScl", BlkScl.Text)
    RegPutValue("ZalvaVio", ObjKey, "CmdOpt", CmdOpt.Text)
    RegPutValue("ZalvaVio", ObjKey, "GrpSho", GrpSho.Checked)
    RegPutValue("ZalvaVio", ObjKey, "PrcSym", PrcSym.Checked)
    RegPutValue("ZalvaVio", ObjKey, "PrcNum", PrcNum.Checked)
    RegPutValue("ZalvaVio", ObjKey, "UseCod", UseCod.Checked)
    RegPutValue("ZalvaVio", ObjKey, "UseDes", UseDes.Checked)
    '
    RegPutValue("ZalvaVio", ObjKey, "LstFil", LstFil)
    '
End Sub
''' <summary>
''' Applies the dark theme when the editor uses one and restores settings with defaults: Mtext mode,
''' DIMSCALE scale, codes as labels and the group column shown. It loads the last file, or
''' default.kds.xml from the application's Data folder. It then subscribes to document switches and
''' fills the block list once.
''' </summary>
Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    '
    If ActEdt.DarkTheme Then SetDark(Me, AppUseBlu)
    '
    Dim DefFil As String = My.Application.Info.DirectoryPath & "\Data\default.kds.xml"
    '
    BlkScl.Text = RegGetValue("ZalvaVio", ObjKey, "BlkScl", "DIMSCALE")
    CmdOpt.Text = RegGetValue("ZalvaVio", ObjKey, "CmdOpt", "Mtext")
    GrpSho.Checked = RegGetValue("ZalvaVio", ObjKey, "GrpSho", True)
    PrcSym.Checked = RegGetValue("ZalvaVio", ObjKey, "PrcSym", True)
    PrcNum.Checked = RegGetValue("ZalvaVio", ObjKey, "PrcNum", True)
    UseCod.Checked = RegGetValue("ZalvaVio", ObjKey, "UseCod", True)
    UseDes.Checked = RegGetValue("ZalvaVio", ObjKey, "UseDes", False)
    ' If the remembered file no longer exists, FileLoad only echoes a not-found message and WrkTbl
    ' stays unassigned.
    LstFil = RegGetValue("ZalvaVio", ObjKey, "LstFil", DefFil)
    '
    FileLoad(LstFil)
    '
    AddHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
    DocChanged(Nothing, Nothing)
    '
End Sub
''' <summary>
''' Keeps the status label as wide as its strip, so long file paths can use the full width.
''' </summary>
Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    '
    StaLab.Width = StaStr.Width
    '
End Sub
Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
    '
    ActEdt.ShowHelp(ObjKey)
    '
End Sub
''' <summary>
''' Ticks column 0 of every scan row, the include flag that PrcGen reads.
''' </summary>
Private Sub PrcAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcAll.Click
    '
    For I = 0 To PrcGrd.RowCount - 1
        '
        PrcGrd(0, I).Value = True
        '
    Next
    '
End Sub
''' <summary>
''' Selects every block reference, MText and multileader in the drawing. Each code from WrkTbl that
''' appears among them is listed in PrcGrd together with the block that carries it and its
''' description. A code is listed once even when it is placed many times.
''' </summary>
Private Sub PrcCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcCol.Click
    '
    Cursor = Cursors.WaitCursor
    PrcGrd.Rows.Clear()
    '
    Dim FltLst As New List(Of TypedValue)()
    FltLst.Add(New TypedValue(DxfCode.Start, "INSERT,MTEXT,MULTILEADER"))
    Dim SelFlt As New SelectionFilter(FltLst.ToArray())
    Dim Selres As PromptSelectionResult = ActEdt.SelectAll(SelFlt)
    '
    If Selres.Status = PromptStatus.OK Then
        '
        Dim WrkDic As New SortedDictionary(Of String, String)
        '
        For Each DtbRow As DataRow In WrkTbl.Rows
            '
            If IsDBNull(DtbRow("CODE")) Then Continue For
            ' Builds the code-to-description lookup. Rows with a DBNull code are skipped, a DBNull
            ' description becomes empty text, and for duplicate codes the first row wins.
            Dim WrkKey As String = DtbRow("CODE")
            Dim WrkDes As String = ""
            If IsDBNull(DtbRow("DESCRIPTION")) = False Then WrkDes = DtbRow("DESCRIPTION")
            If WrkDic.ContainsKey(WrkKey) = False Then WrkDic.Add(WrkKey, WrkDes)
            '
        Next
        '
        If WrkDic.Count > 0 Then
            '
            Dim KeyDic As New SortedDictionary(Of String, String)
            ' KeyDic maps each code found to a block name, or to empty text while only MText
            ' carries it. Because it is sorted, the result rows come out in string order, so code
            ' 10 comes before 2.
            Dim IdsLst As New List(Of ObjectId)(Selres.Value.GetObjectIds())
            '
            Using T As Transaction = ActDbs.TransactionManager.StartTransaction
                '
                ActEdt.ProgressInit("Evaluating: ", IdsLst.Count)
                '
                For Each ObjId As ObjectId In IdsLst
                    '
                    Dim WrkEnt As Entity = ObjId.GetObject(OpenMode.ForRead)
                    '
                    Select Case WrkEnt.GetType.Name
                        '
                        Case "BlockReference"
                            '
                            Dim BlkRef As BlockReference = WrkEnt
                            ' For block references, any KEYNOTE attribute (tag case ignored) whose
                            ' text is a known code records the definition's name. A code first
                            ' seen in MText with an empty name is upgraded to the block name, but
                            ' a block name already recorded is kept.
                            Dim BlkRec As BlockTableRecord = BlkRef.BlockTableRecord.GetObject(OpenMode.ForRead, False)
                            For Each AttObj As ObjectId In BlkRef.AttributeCollection
                                '
                                Dim AttRef As AttributeReference = T.GetObject(AttObj, OpenMode.ForRead, False, True)
                                If AttRef.Tag.ToUpper = "KEYNOTE" Then
                                    '
                                    If WrkDic.ContainsKey(AttRef.TextString) Then
                                        '
                                        ' SAVE BLOCKKNAME
                                        '
                                        If KeyDic.ContainsKey(AttRef.TextString) = False Then
                                            '
                                            KeyDic.Add(AttRef.TextString, BlkRec.Name)
                                            '
                                        ElseIf KeyDic(AttRef.TextString) = "" Then
                                            '
                                            KeyDic(AttRef.TextString) = BlkRec.Name
                                            '
                                        End If
                                        '
                                    End If
                                    '
                                End If
                                '
                            Next
                            '
                        Case "MLeader"
                            '
                            Dim MldRdr As MLeader = WrkEnt
                            '
                            Select Case MldRdr.ContentType
                                '
                                Case ContentType.BlockContent
                                    '
                                    Dim BlkId As ObjectId = MldRdr.BlockContentId
                                    ' Block-content leaders store their attributes by definition
                                    ' id. The definition is therefore walked, and
                                    ' GetBlockAttribute fetches the attribute for each attribute
                                    ' definition, which is then handled like a block reference's
                                    ' attribute.
                                    Dim BlkRec As BlockTableRecord = T.GetObject(BlkId, OpenMode.ForRead)
                                    If BlkRec.HasAttributeDefinitions Then
                                        '
                                        For Each AttId As ObjectId In BlkRec
                                            '
                                            Dim AttEnt As Entity = T.GetObject(AttId, OpenMode.ForRead)
                                            Dim AttDef As AttributeDefinition = TryCast(AttEnt, AttributeDefinition)
                                            '
                                            If AttDef IsNot Nothing Then
                                                '
                                                Dim AttRef As AttributeReference = MldRdr.GetBlockAttribute(AttId)
                                                If AttRef.Tag.ToUpper = "KEYNOTE" Then
                                                    '
                                                    If WrkDic.ContainsKey(AttRef.TextString) Then
                                                        '
                                                        ' SAVE BLOCKKNAME
                                                        '
                                                        If KeyDic.ContainsKey(AttRef.TextString) = False Then
                                                            '
                                                            KeyDic.Add(AttRef.TextString, BlkRec.Name)
                                                            '
                                                        ElseIf KeyDic(AttRef.TextString) = "" Then
                                                            '
                                                            KeyDic(AttRef.TextString) = BlkRec.Name
                                                            '
                                                        End If
                                                       '
                                                    End If
                                                    '
                                                End If
                                                '
                                            End If
                                            '
                                        Next
                                        '
                                    End If
                                    '
                                Case ContentType.MTextContent
                                    '
                                    Dim WrkStr As String = MldRdr.MText.Text
                                    ' Text counts only when it is shorter than 12 characters and
                                    ' equal to a known code. Such codes get an empty block name
                                    ' and never replace an existing entry.
                                    If WrkStr.Length < 12 AndAlso WrkDic.ContainsKey(WrkStr) AndAlso KeyDic.ContainsKey(WrkStr) = False Then
                                        '
                                        KeyDic.Add(WrkStr, "")
                                        '
                                    End If
                                    '
                            End Select
                            '
                        Case "MText"
                            '
                            Dim WrkStr As String = CType(WrkEnt, MText).Text
                            ' Standalone MText follows the same rule as text in a multileader.
                            If WrkStr.Length < 12 AndAlso WrkDic.ContainsKey(WrkStr) AndAlso KeyDic.ContainsKey(WrkStr) = False Then
                                '
                                KeyDic.Add(WrkStr, "")
                                '
                            End If
                            '
                    End Select
                    '
                    ActEdt.ProgressBump()
                    '
                Next
                '
                ActEdt.ProgressStop()
                '
            End Using
            '
            If KeyDic.Count > 0 Then
                '
                For Each KeyVal As KeyValuePair(Of String, String) In KeyDic
                    '
                    PrcGrd.Rows.Add(True, KeyVal.Key, KeyVal.Value, WrkDic(KeyVal.Key))
                    '
                Next
                '
            End If
            '
        End If
        '
    Else
        '
        ActEdt.EchoString("DS> No Key Elements Found !!!", True)
        '
    End If
    '
    PrcAll.Enabled = True
    ' The scan-tab buttons are enabled after every scan, including a scan that found nothing.
    PrcNon.Enabled = True
    PrcSym.Enabled = True
    PrcNum.Enabled = True
    PrcGen.Enabled = True
    Cursor = Cursors.Default
    '
End Sub
Private Sub PrcCpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcCpy.Click
    '
    GenDataGrid.Copy(PrcGrd)
    '
End Sub
Private Sub PrcExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcExl.Click
    '
    SendToExcel(PrcGrd, False)
    '
End Sub
''' <summary>
''' Builds WrkGrd, a Key/Description grid holding only the rows ticked in PrcGrd, and enables the
''' output buttons that use it. Each row's Tag keeps its code behind a KEYNOTE| prefix, so PrcTbl
''' can match it back to PrcGrd even after KeyCol is removed.
''' </summary>
Private Sub PrcGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcGen.Click
    '
    Cursor = Cursors.WaitCursor
    '
    WrkGrd = New DataGridView
    WrkGrd.Tag = "Keynote Table"
    '
    Dim KeyCol As New DataGridViewTextBoxColumn
    KeyCol.Name = "KeyCol"
    KeyCol.HeaderText = "Key"
    WrkGrd.Columns.Add(KeyCol)
    '
    Dim DesCol As New DataGridViewTextBoxColumn
    DesCol.Name = "DesCol"
    DesCol.HeaderText = "Description"
    WrkGrd.Columns.Add(DesCol)
    '
    WrkGrd.RowHeadersVisible = False
    WrkGrd.AllowUserToAddRows = False
    '
    WrkGrd.Rows.Clear()
    '
    For I = 0 To PrcGrd.RowCount - 1
        '
        If PrcGrd(0, I).Value = True Then
            '
            Dim WrkKey As String = PrcGrd(1, I).Value
            ' Column 1 holds the code and column 3 the description, in the order PrcCol passes
            ' them to Rows.Add.
            Dim WrkDes As String = PrcGrd(3, I).Value
            Dim WrkIdx As Integer = WrkGrd.Rows.Add(WrkKey, WrkDes)
            WrkGrd.Rows(WrkIdx).Tag = "KEYNOTE|" & WrkKey
            '
        End If
        '
    Next
    '
    PrcCpy.Enabled = True
    PrcSav.Enabled = True
    PrcPrt.Enabled = True
    PrcTbl.Enabled = True
    PrcExl.Enabled = True
    PrcWrd.Enabled = True
    Cursor = Cursors.Default
    '
End Sub
''' <summary>
''' Unticks every scan row, so none of them reach PrcGen.
''' </summary>
Private Sub PrcNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcNon.Click
    '
    For I = 0 To PrcGrd.RowCount - 1
        '
        PrcGrd(0, I).Value = False
        '
    Next
    '
End Sub
Private Sub PrcPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcPrt.Click
    '
    SendToBrowser(PrcGrd)
    '
End Sub
Private Sub PrcSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcSav.Click
    '
    SendToFile(PrcGrd)
    '
End Sub
''' <summary>
''' Sends WrkGrd to SendToTable under a document lock, optionally with a leading Symbol column and
''' without the Key column. The form is disabled during the send. The Symbol column is removed
''' afterwards, so each send adds it afresh.
''' </summary>
Private Sub PrcTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcTbl.Click
    '
    Using Lock As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
        '
        If PrcSym.Checked Then
            '
            Dim SymCol As New DataGridViewTextBoxColumn
            SymCol.Name = "SymCol"
            SymCol.HeaderText = "Symbol"
            WrkGrd.Columns.Insert(0, SymCol)
            '
            For I = 0 To WrkGrd.RowCount - 1
                '
                Dim BlkNam As String = ""
                ' Recovers the code from the row Tag (KEYNOTE|101 gives 101) and takes the PrcBlk
                ' value of the matching PrcGrd row; when several rows match, the last one wins. A
                ' name that fails IsValid, as for codes found only in MText, leaves the symbol
                ' cell empty; any other name is wrapped in << >>.
                Dim WrkKey As String = CStr(WrkGrd.Rows(I).Tag).Substring("KEYNOTE|".Length)
                For J = 0 To PrcGrd.RowCount - 1
                    If PrcGrd(1, J).Value = WrkKey Then BlkNam = PrcGrd("PrcBlk", J).Value
                Next
                If BlkNam.IsValid Then WrkGrd("SymCol", I).Value = "<<" & BlkNam & ">>"
                '
            Next
            '
        End If
        '
        If Not PrcNum.Checked Then WrkGrd.Columns.Remove("KeyCol")
        ' The KeyCol removal above is not undone, so that column stays out of WrkGrd until PrcGen
        ' rebuilds the grid.
        Me.Enabled = False
        AppActivate(ActEdt.Caption)
        SendToTable(WrkGrd)
        '
        If WrkGrd.Columns.Contains("SymCol") Then WrkGrd.Columns.Remove("SymCol")
        ActEdt.ShowPrompt()
        Me.Enabled = True
        '
    End Using
    '
End Sub
Private Sub PrcWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcWrd.Click
    '
    SendToWord(PrcGrd, False)
    '
End Sub
''' <summary>
''' Runs when another drawing becomes current and refreshes the list of KEYNOTE blocks.
''' </summary>
Private Sub DocChanged(sender As Object, e As DocumentCollectionEventArgs)
    '
    BlkRef_Click(Nothing, Nothing)
    '
End Sub
''' <summary>
''' Loads a .kds.xml file into a fresh WrkTbl, rebinds DatGrd, records the path in StaLab and
''' LstFil, and rebuilds the group list from the loaded rows. A missing file only produces an echoed
''' message and leaves the current table and path unchanged.
''' </summary>
Private Sub FileLoad(ByVal LodFil As String)
    '
    If IO.File.Exists(LodFil) Then
        '
        LodAct = True
        ' LodAct stays True until the group list is rebuilt, so the RowEnter and group-change
        ' events raised by rebinding and by setting DatGrp do nothing.
        ActEdt.EchoString("DS> Loading [" & LodFil & "] ...", False)
        WrkTbl = New System.Data.DataTable
        WrkTbl.Columns.Add("CODE", GetType(String))
        WrkTbl.Columns.Add("DESCRIPTION", GetType(String))
        WrkTbl.Columns.Add("GROUP", GetType(String))
        WrkTbl.TableName = "KEYNOTES"
        ' The columns are declared before reading so that ReadXml maps the KEYNOTES elements onto
        ' them. The reader refuses DTDs and resolves no external resources.
        Using XmlRdr As XmlReader = XmlReader.Create(LodFil, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})
            WrkTbl.ReadXml(XmlRdr)
        End Using
        '
        DatGrd.SuspendLayout()
        DatGrd.DataSource = WrkTbl
        '
        DatGrd.Columns("CODE").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        '
        DatGrd.Columns("DESCRIPTION").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DatGrd.Columns("DESCRIPTION").DefaultCellStyle.WrapMode = DataGridViewTriState.True
        '
        DatGrd.Columns("GROUP").Visible = GrpSho.Checked
        '
        DatGrd.ResumeLayout()
        '
        ActEdt.EchoString("DS> Loading [" & LodFil & "] ... Done", True)
        StaLab.Text = LodFil
        LstFil = LodFil
        '
        DatGrp.Items.Clear()
        ' * comes first as the show-all entry, followed by each distinct GROUP value in the order
        ' it appears in the file.
        DatGrp.Items.Add("*")
        DatGrp.Text = "*"
        '
        For Each LodRow As DataRow In WrkTbl.Rows
            '
            If DatGrp.Items.Contains(LodRow("GROUP")) = False Then DatGrp.Items.Add(LodRow("GROUP"))
            '
        Next
        '
        LodAct = False
        ' Clearing the current cell after LodAct is reset leaves no cell selected once loading is
        ' done.
        DatGrd.CurrentCell = Nothing
        '
    Else
        '
        ActEdt.EchoString("DS> [" & LodFil & "] File Not Found !!!", True)
        '
    End If
    '
End Sub
    '
End Class
