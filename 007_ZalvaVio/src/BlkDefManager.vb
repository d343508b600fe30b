' Edits the block definitions of the active drawing from a grid, with every change routed through
' one transaction that Load opens and that Accept commits or Cancel aborts. ShowList builds one
' row per ordinary block record and stores the record's ObjectId in the row's Tag, and every
' handler reopens the record from that Tag. Cell edits and toolbar buttons write straight into
' that transaction, so the drawing changes only when Accept commits. IsInit stops RowEnter from
' loading previews while the grid is being rebuilt. The cleanup options are saved to the registry
' on close and read back on load.
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Runtime

Imports System.IO

Imports DotNetSupp

Public Class BlkDefManager

#Region "Form Global Variables"

    Private BlkLst As New List(Of String)
    ''' <summary>
    ''' Database of the document that was active when the form loaded; every handler works on this
    ''' database, even if another document becomes active later.
    ''' </summary>
    Private DatBas As Database = Nothing
    ''' <summary>
    ''' One transaction spans the form's whole life, so records opened for write stay pending until
    ''' Accept commits them or Cancel aborts them.
    ''' </summary>
    Private TrnAct As Transaction = Nothing
    ''' <summary>
    ''' Starts True so that RowEnter events raised while Load fills the grid are ignored; refresh
    ''' handlers set it True again around ShowList for the same reason.
    ''' </summary>
    Private IsInit As Boolean = True

#End Region

#Region "Form Global Constants"

    ''' <summary>
    ''' Registry subkey for the saved cleanup options, and the topic key passed to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "BlkDefMgr"

#End Region

#Region "Form Button Event Handlers"

    ''' <summary>
    ''' Commits every pending edit, then regenerates the editor so changed definitions show in the
    ''' drawing; FormClosing disposes the committed transaction afterwards.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        TrnAct.Commit()
        ActEdt.Regen()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Aborting drops every rename, property change, cleanup and deletion made through the
    ''' transaction since the form opened.
    ''' </summary>
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        TrnAct.Abort()
        Me.Close()

    End Sub

#End Region

#Region "Form Event Handlers"

    ''' <summary>
    ''' Runs for Accept, Cancel and the window's close box alike; in the last case the transaction
    ''' is disposed without a commit.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        RegPutValue("ZalvaVio", ObjKey, "ClnCol", ClnCol.Text)
        RegPutValue("ZalvaVio", ObjKey, "ClnLay", ClnLay.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ClnLtp", ClnLtp.Text)
        RegPutValue("ZalvaVio", ObjKey, "ClnWgt", ClnWgt.Text)

        TrnAct.Dispose()
        DatBas = Nothing

    End Sub

    ''' <summary>
    ''' Order matters: the database and transaction must exist before ShowList, because ShowList
    ''' opens every record through TrnAct, and IsInit is cleared only once the grid is complete.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If DarkTheme(ActEdt()) Then SetDark(Me, AppUseBlu)
        If Not Diagnostics.Debugger.IsAttached() Then Me.Text = My.Application.Info.ProductName & " " & Me.Text

        ' Defaults are the exact strings that TbrCln_Click matches in its Select Case blocks.
        ClnCol.Text = RegGetValue("ZalvaVio", ObjKey, "ClnCol", "ColorByBlock")
        ClnLay.Checked = RegGetValue("ZalvaVio", ObjKey, "ClnLay", True)
        ClnLtp.Text = RegGetValue("ZalvaVio", ObjKey, "ClnLtp", "LinetypeByBlock")
        ClnWgt.Text = RegGetValue("ZalvaVio", ObjKey, "ClnWgt", "LineweightByBlock")

        DatBas = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        TrnAct = DatBas.TransactionManager.StartTransaction()

        ShowList()

        IsInit = False

    End Sub

    ''' <summary>
    ''' Writes the edited cell into its block record, which is opened for write through the row's
    ''' Tag and chosen by column name, so the grid and the definition stay in step.
    ''' </summary>
    Private Sub PrcGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles PrcGrd.CellEndEdit

        PrcGrd(e.ColumnIndex, e.RowIndex).Style.ForeColor = System.Drawing.Color.Red

        Dim DatCol As DataGridViewColumn = PrcGrd.Columns(e.ColumnIndex)

        Dim BlkTbl As BlockTable = DatBas.BlockTableId.GetObject(OpenMode.ForRead)
        Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(PrcGrd.Rows(e.RowIndex).Tag, OpenMode.ForWrite)

        Select Case DatCol.Name

            Case "BlkNam"

                Dim NewNam As String = PrcGrd(e.ColumnIndex, e.RowIndex).Value

                ' A name already in the block table is refused: the message is shown and the cell
                ' goes back to the record's current name, so the grid never shows a name the
                ' record lacks.
                If Not BlkTbl.Has(NewNam) Then

                    BlkRcd.Name = NewNam

                Else

                    MsgBox("Error Renaming Block",
                           MsgBoxStyle.Exclamation, Text)
                    PrcGrd(e.ColumnIndex, e.RowIndex).Value = BlkRcd.Name

                End If

            Case "BlkOrg"

                Dim NewOrg As String = PrcGrd(e.ColumnIndex, e.RowIndex).Value

                ' Parses text in the same form ShowList writes, such as "10,5,0" for a point at x
                ' 10, y 5, z 0.
                BlkRcd.Origin = XYZ2P3D(STR2PNT(NewOrg))

            Case "BlkUni"

                ' The position of the chosen text in BlkUni's item list becomes the Units value,
                ' the reverse of ShowList's lookup, so the list order must follow the units
                ' enumeration; if no item matches, Units is left unchanged.
                For C As Integer = 0 To BlkUni.Items.Count - 1

                    If BlkUni.Items(C) = PrcGrd(e.ColumnIndex, e.RowIndex).Value Then

                        BlkRcd.Units = C
                        Exit For

                    End If

                Next

            Case "BlkExp"

                BlkRcd.Explodable = PrcGrd(e.ColumnIndex, e.RowIndex).Value

            Case "BlkScl"

                ' A checked box maps to Uniform and an unchecked box to Any, the same mapping
                ' ShowList uses when it fills the column.
                Dim ScaVal As Boolean = PrcGrd(e.ColumnIndex, e.RowIndex).Value
                BlkRcd.BlockScaling = IIf(ScaVal = True,
                                          BlockScaling.Uniform,
                                          BlockScaling.Any)

            Case "BlkDes"

                BlkRcd.Comments = PrcGrd(e.ColumnIndex, e.RowIndex).Value

        End Select

        PrcGrd(e.ColumnIndex, e.RowIndex).Style.ForeColor = System.Drawing.Color.Red

    End Sub

    Private Sub PrcGrd_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles PrcGrd.CurrentCellDirtyStateChanged

    End Sub

    ''' <summary>
    ''' Shows the entered row's preview icon and lists the tags of its attribute definitions.
    ''' </summary>
    Private Sub PrcGrd_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles PrcGrd.RowEnter

        If IsInit Then Exit Sub

        Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(PrcGrd.Rows(e.RowIndex).Tag, OpenMode.ForRead)

        ' Any exception while reading the icon just hides the picture, so a bad preview never
        ' stops the attribute list from loading.
        Try

            If BlkRcd.PreviewIcon IsNot Nothing Then

                PrvImg.Visible = True
                PrvImg.Image = BlkRcd.PreviewIcon

            Else

                PrvImg.Visible = False

            End If

        Catch ex As System.Exception

            PrvImg.Visible = False

        End Try

        AttLst.Items.Clear()

        ' Only AttributeDefinition entities add a tag, in the order the block holds them; a block
        ' without attributes leaves the list empty.
        For Each ObjId As ObjectId In BlkRcd

            Dim AttDef As Entity = TrnAct.GetObject(ObjId, OpenMode.ForRead)

            If TypeOf AttDef Is AttributeDefinition Then

                Dim Att As AttributeDefinition = AttDef

                AttLst.Items.Add(Att.Tag)

            End If

        Next

    End Sub

#End Region

#Region "Sub Routines and Functions"

    Private Sub SelectionError()

        MsgBox("No Rows Selected",
               MsgBoxStyle.Exclamation, Text)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the block table, leaving out layouts, external references, blocks
    ''' whose path name holds a backslash, and names that start with "*".
    ''' </summary>
    Private Sub ShowList()

        PrcGrd.Rows.Clear()
        PrcGrd.SuspendLayout()

        Dim Idx As Integer = 0

        Dim BlkTbl As BlockTable = DatBas.BlockTableId.GetObject(OpenMode.ForRead)

        For Each BlkTblId As ObjectId In BlkTbl

            Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(BlkTblId, OpenMode.ForRead)

            ' Skips layouts, externally referenced blocks and names
            ' starting with "*", such as model space, paper space and anonymous blocks.
            If BlkRcd.IsLayout Then

                'Ignore Layouts

            ElseIf BlkRcd.IsFromExternalReference OrElse BlkRcd.PathName.Contains("\") Then

                'Ignore Remote Blocks

            ElseIf BlkRcd.Name.StartsWith("*") Then

                'Ignore Model/Paperspace Blocks

            Else

                Dim R As Integer = PrcGrd.Rows.Add

                PrcGrd.Item("BlkNam", R).Value = BlkRcd.Name
                ' The point's text comes out as "(x,y,z)"; the parentheses are stripped so
                ' CellEndEdit can parse the cell back into a point.
                PrcGrd.Item("BlkOrg", R).Value = BlkRcd.Origin.ToString.Replace("(", "").Replace(")", "")
                ' Units is used as an index into BlkUni's items, so the item list needs an entry
                ' for each units value that can occur.
                PrcGrd.Item("BlkUni", R).Value = BlkUni.Items(CInt(BlkRcd.Units))
                PrcGrd.Item("BlkExp", R).Value = BlkRcd.Explodable
                PrcGrd.Item("BlkScl", R).Value = IIf(BlkRcd.BlockScaling = BlockScaling.Uniform, True, False)
                PrcGrd.Item("BlkDes", R).Value = BlkRcd.Comments

                ' Once the grid is sorted, a row index no longer matches its position in the block
                ' table, so every handler finds the record through this Tag.
                PrcGrd.Rows(R).Tag = BlkRcd.ObjectId

            End If

            Idx += 1

        Next

        PrcGrd.Sort(PrcGrd.Columns(0),
                    System.ComponentModel.ListSortDirection.Ascending)

        PrcGrd.AutoResizeColumns()

        PrcGrd.ResumeLayout()
        ' Clearing the current cell leaves no row selected after a rebuild, so no preview is shown
        ' until the user picks a row.
        PrcGrd.CurrentCell = Nothing

    End Sub

#End Region

#Region "ToolStrip Button Event Handlers"

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt(), ObjKey)
    End Sub

    ''' <summary>
    ''' Copies the single selected block under its name plus "-" and DateTimeKey(): the definition
    ''' is written out to a temporary database, which is then inserted under the new name.
    ''' </summary>
    Private Sub TbrClo_Click(sender As Object, e As EventArgs) Handles TbrClo.Click

        If PrcGrd.SelectedRows.Count = 1 Then

            Dim BlkTbl As BlockTable = DatBas.BlockTableId.GetObject(OpenMode.ForRead, False)
            Dim SrcId As New ObjectId
            Dim NewNam As String

            SrcId = PrcGrd.Rows(PrcGrd.CurrentCell.RowIndex).Tag
            NewNam = PrcGrd.Rows(PrcGrd.CurrentCell.RowIndex).Cells("BlkNam").Value & "-" & DateTimeKey()

            ' If that name already exists nothing is copied and the grid is not refreshed.
            If Not BlkTbl.Has(NewNam) Then

                Using TmpDwg As Database = DatBas.Wblock(SrcId)

                    DatBas.Insert(NewNam, TmpDwg, True)

                End Using

                IsInit = True
                ShowList()
                IsInit = False

            End If

        Else

            MsgBox("Multiple Rows Selected",
                   MsgBoxStyle.Exclamation, Text)

        End If

    End Sub

    ''' <summary>
    ''' Applies the saved cleanup options to every entity in each selected definition; option text
    ''' that no Case matches leaves that property as it is.
    ''' </summary>
    Private Sub TbrCln_Click(sender As Object, e As EventArgs) Handles TbrCln.Click

        If PrcGrd.SelectedRows.Count > 0 Then

            ProgressInit(ActEdt(), "Processing:", PrcGrd.SelectedRows.Count)

            For Each Row As DataGridViewRow In PrcGrd.SelectedRows

                Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(Row.Tag, OpenMode.ForWrite)

                For Each EntId As ObjectId In BlkRcd

                    ' The last argument opens entities on locked layers too, so they are cleaned
                    ' along with the rest.
                    Dim Obj As Entity = TrnAct.GetObject(EntId, OpenMode.ForWrite, False, True)

                    'Clean Layers
                    If ClnLay.Checked Then Obj.LayerId = DatBas.LayerZero

                    'Clean Colors
                    Select Case ClnCol.Text
                        ' ACI 0 is ByBlock and ACI 256 is ByLayer.
                        Case "ColorByBlock" : Obj.Color = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByAci, 0)
                        Case "ColorByLayer" : Obj.Color = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByAci, 256)
                    End Select

                    'Clean Linetypes
                    Select Case ClnLtp.Text
                        Case "LinetypeByBlock" : Obj.Linetype = "BYBLOCK"
                        Case "LinetypeByLayer" : Obj.Linetype = "BYLAYER"
                    End Select

                    'Clean Lineweights
                    Select Case ClnWgt.Text
                        Case "LineweightByBlock" : Obj.LineWeight = LineWeight.ByBlock
                        Case "LineweightByLayer" : Obj.LineWeight = LineWeight.ByLayer
                        Case "LineweightDefault" : Obj.LineWeight = LineWeight.ByLineWeightDefault
                    End Select

                Next

                ProgressBump(ActEdt())

            Next

            ProgressStop(ActEdt())

        Else

            SelectionError()

        End If

    End Sub

    ''' <summary>
    ''' After confirmation, erases every reference to each selected block from every block table
    ''' record (layouts and other definitions alike), then erases the definition and its grid row.
    ''' </summary>
    Private Sub TbrDel_Click(sender As Object, e As EventArgs) Handles TbrDel.Click

        If PrcGrd.SelectedRows.Count > 0 Then

            Dim Msg As String = ""

            Msg &= "Are you sure you want to delete these (" & PrcGrd.SelectedRows.Count.ToString & ") blocks?" & vbCrLf
            Msg &= vbCrLf
            Msg &= "This will remove all references (inserts) in all blocks" & vbCrLf
            Msg &= "and layouts as part of the purging process !!!" & vbCrLf

            If MsgBox(Msg, MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then

                Dim BlkTbl As BlockTable = TrnAct.GetObject(DatBas.BlockTableId, OpenMode.ForRead, False)

                For Each Row As DataGridViewRow In PrcGrd.SelectedRows

                    Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(Row.Tag, OpenMode.ForWrite)

                    For Each ObjId As ObjectId In BlkTbl

                        ' Each record in the table is searched, so references nested inside other
                        ' block definitions are removed as well as those in model and paper space.
                        Dim PseRcd As BlockTableRecord = TrnAct.GetObject(ObjId, OpenMode.ForRead, False, True)

                        For Each EntId As ObjectId In PseRcd

                            Dim Obj As Entity = TrnAct.GetObject(EntId, OpenMode.ForWrite, False, True)

                            If TypeOf Obj Is BlockReference Then

                                Dim Ins As BlockReference = Obj

                                If Ins.BlockTableRecord = BlkRcd.ObjectId Then

                                    Obj.Erase()

                                End If

                            End If

                        Next

                    Next

                    BlkRcd.Erase()

                    PrcGrd.Rows.Remove(Row)

                Next

                ' The entered row may have been deleted, so its attribute list and preview are
                ' cleared.
                AttLst.Items.Clear()
                PrvImg.Visible = False

                PrcGrd.CurrentCell = Nothing

            End If

        Else

            SelectionError()

        End If

    End Sub

    ''' <summary>
    ''' Reads "name,description" lines from a CSV; lines with fewer than two fields are skipped and
    ''' fields after the second are ignored.
    ''' </summary>
    Private Sub TbrDim_Click(sender As Object, e As EventArgs) Handles TbrDim.Click

        Using OpnDlg As New System.Windows.Forms.OpenFileDialog

            OpnDlg.Filter = "Comma Separated Values File (*.csv)|*.csv"
            OpnDlg.Title = "Select File"

            If OpnDlg.ShowDialog() = DialogResult.OK Then

                Dim FilNam As String = OpnDlg.FileName
                Dim BlkTbl As BlockTable = DatBas.BlockTableId.GetObject(OpenMode.ForRead)

                Using Rdr As StreamReader = New StreamReader(FilNam, System.Text.Encoding.Default)

                    While Rdr.Peek() >= 0

                        Dim Arr() As String = Rdr.ReadLine.Split(",")
                        If Arr.Length < 2 Then Continue While
                        Dim BlkNam As String = Arr(0)
                        Dim BlkDes As String = Arr(1)

                        If PrcGrd.Rows.Count > 0 Then

                            For R As Integer = 0 To PrcGrd.Rows.Count - 1

                                ' Names match without regard to case and only the first matching
                                ' row is changed, so the line "door,Single leaf" updates a row
                                ' named DOOR in both the grid cell and the record's Comments.
                                If BlkNam.ToUpper = PrcGrd("BlkNam", R).Value.ToString.ToUpper Then

                                    Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(PrcGrd.Rows(R).Tag, OpenMode.ForWrite)

                                    PrcGrd("BlkDes", R).Value = BlkDes
                                    BlkRcd.Comments = BlkDes
                                    Exit For

                                End If

                            Next

                        End If

                    End While

                    Rdr.Close()

                End Using

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Writes one "name,description" line per grid row, selected or not, replacing any existing
    ''' file.
    ''' </summary>
    Private Sub TbrDex_Click(sender As Object, e As EventArgs) Handles TbrDex.Click

        Using SavCsv As New System.Windows.Forms.SaveFileDialog

            SavCsv.Filter = "Comma Separated Values File (*.csv)|*.csv"
            SavCsv.Title = "Designate Output File"

            If SavCsv.ShowDialog() = DialogResult.OK Then

                Dim FilNam As String = SavCsv.FileName

                Using Wrt As New StreamWriter(FilNam, False, System.Text.Encoding.Default)

                    For R As Integer = 0 To PrcGrd.Rows.Count - 1

                        Dim BlkNam As String = PrcGrd("BlkNam", R).Value.ToString
                        ' Commas are removed so that each line splits into exactly two fields when
                        ' read back by TbrDim_Click: "Door, single" is written as "Door single".
                        Dim BlkDes As String = PrcGrd("BlkDes", R).Value.ToString.Replace(",", "")

                        Wrt.WriteLine(BlkNam & "," & BlkDes)

                    Next

                    Wrt.Close()

                End Using

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Clears Explodable on every row in the grid, not just the selected ones, updating both the
    ''' cell and the record.
    ''' </summary>
    Private Sub TbrEx0_Click(sender As Object, e As EventArgs) Handles TbrEx0.Click

        For R As Integer = 0 To PrcGrd.RowCount - 1

            PrcGrd("BlkExp", R).Value = False

            Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(PrcGrd.Rows(R).Tag, OpenMode.ForWrite)

            BlkRcd.Explodable = False

        Next

    End Sub

    ''' <summary>
    ''' Sets Explodable on every row in the grid, selection aside.
    ''' </summary>
    Private Sub TbrEx1_Click(sender As Object, e As EventArgs) Handles TbrEx1.Click

        For R As Integer = 0 To PrcGrd.RowCount - 1

            PrcGrd("BlkExp", R).Value = True

            Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(PrcGrd.Rows(R).Tag, OpenMode.ForWrite)

            BlkRcd.Explodable = True

        Next

    End Sub

    ''' <summary>
    ''' Writes each selected block to "&lt;folder&gt;\&lt;block name&gt;.dwg" in the newest DWG
    ''' format, using the block's preview icon as the file's thumbnail when it has one.
    ''' </summary>
    Private Sub TbrExp_Click(sender As Object, e As EventArgs) Handles TbrExp.Click

        If PrcGrd.SelectedRows.Count > 0 Then

            Using FbrDlg As New System.Windows.Forms.FolderBrowserDialog

            FbrDlg.Description = "Output Folder"
            FbrDlg.ShowNewFolderButton = False

            If FbrDlg.ShowDialog() = DialogResult.OK Then

                Dim BlkTbl As BlockTable = TrnAct.GetObject(DatBas.BlockTableId, OpenMode.ForRead, False)

                For Each Row As DataGridViewRow In PrcGrd.SelectedRows

                    Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(Row.Tag, OpenMode.ForWrite)
                    Dim FilNam As String = FbrDlg.SelectedPath & "\" & BlkRcd.Name & ".dwg"

                    Using TmpDwg As Database = DatBas.Wblock(BlkRcd.ObjectId)

                        If BlkRcd.PreviewIcon IsNot Nothing Then

                            TmpDwg.ThumbnailBitmap = BlkRcd.PreviewIcon

                        End If

                        TmpDwg.SaveAs(FilNam, DwgVersion.Newest)

                    End Using

                Next

            End If

            End Using

        Else

            SelectionError()

        End If

    End Sub

    ''' <summary>
    ''' Adds each chosen drawing as a block definition named after its file without the extension,
    ''' so "C:\Parts\Door.dwg" becomes "Door", then rebuilds the grid.
    ''' </summary>
    Private Sub TbrImp_Click(sender As Object, e As EventArgs) Handles TbrImp.Click

        Using OpnDlg As New System.Windows.Forms.OpenFileDialog

        OpnDlg.Filter = "Drawing Files (*.dwg)|*.dwg"
        OpnDlg.Title = "Select Files"
        OpnDlg.Multiselect = True

        If OpnDlg.ShowDialog() = DialogResult.OK Then

            Dim SrcDwg() As String = OpnDlg.FileNames

            For Each DwgFil As String In SrcDwg

                Dim BlkNam As String = Path.GetFileNameWithoutExtension(DwgFil)

                ' The source database starts empty and has no document attached; ReadDwgFile fills
                ' it from the file, which is opened with read sharing.
                Using SrcDat As New Database(False, True)

                    SrcDat.ReadDwgFile(DwgFil, System.IO.FileShare.Read, True, "")

                    DatBas.Insert(BlkNam, SrcDat, False)

                End Using

            Next

            IsInit = True
            ShowList()
            IsInit = False

        End If

        End Using

    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click
        SendToBrowser(PrcGrd)
    End Sub

    ''' <summary>
    ''' Sets BlockScaling to Any for every row in the grid.
    ''' </summary>
    Private Sub TbrSc0_Click(sender As Object, e As EventArgs) Handles TbrSc0.Click

        For R As Integer = 0 To PrcGrd.RowCount - 1

            PrcGrd("BlkScl", R).Value = False

            Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(PrcGrd.Rows(R).Tag, OpenMode.ForWrite)

            BlkRcd.BlockScaling = BlockScaling.Any

        Next

    End Sub

    ''' <summary>
    ''' Sets BlockScaling to Uniform for every row in the grid.
    ''' </summary>
    Private Sub TbrSc1_Click(sender As Object, e As EventArgs) Handles TbrSc1.Click

        For R As Integer = 0 To PrcGrd.RowCount - 1

            PrcGrd("BlkScl", R).Value = True

            Dim BlkRcd As BlockTableRecord = TrnAct.GetObject(PrcGrd.Rows(R).Tag, OpenMode.ForWrite)

            BlkRcd.BlockScaling = BlockScaling.Uniform

        Next

    End Sub

#End Region

End Class
