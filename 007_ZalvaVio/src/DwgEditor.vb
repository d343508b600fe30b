' Loads a set of DWG drawings into one grid per entity kind (plus a drawing-properties grid), lets
' the user edit cells, and writes the edited values back into each drawing file. DwgCol holds the
' path of each loaded drawing, and its 1-based position is the drawing number written into column
' 0 of every grid row; entity rows add the entity handle after a "|". Editing a cell turns it red
' and tags column 0 of its row with "*". The save pass re-reads each file from disk and applies
' only tagged rows, finding entities by handle. Open must run before save, and save clears the
' grids afterwards.
Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenProcess
Imports DotNetSupp.GenTypeDef
Imports DotNetSupp.GenConvert
Imports DotNetSupp.GenFiles
Imports DotNetSupp.GenFileStrings
Imports DotNetSupp.GenHttp
Imports DotNetSupp.GenMath
Imports DotNetSupp.GenDirectory
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenMarshal
Imports DotNetSupp.GenTables
Imports DotNetSupp.SupExtDirectory
Imports DotNetSupp.SupExtEditor
Imports DotNetSupp.SupExtText
Imports DotNetSupp.SupExtList
Imports DotNetSupp.SupExtDataGrid
Imports DotNetSupp.SupExtApplication
Imports DotNetSupp.SupExtExternals
Imports System.IO

Public Class DwgEditor
    ''' <summary>
    ''' Paths of the drawings that passed the load checks, in load order; entry N-1 is drawing
    ''' number N, which the grids store in column 0. Skipped files never enter the list, so numbers
    ''' stay contiguous with it.
    ''' </summary>
    Dim DwgCol As New List(Of String)
    ''' <summary>
    ''' Key handed to ShowHelp to pick this form's help entry.
    ''' </summary>
    Dim ObjKey As String = "DwgEdtMul"
    ''' <summary>
    ''' Shows in the status label the path of the drawing the clicked row came from, for all nine
    ''' grids. Header clicks give row index -1 and are ignored.
    ''' </summary>
    Private Sub CellClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles InsGrd.CellClick, CirGrd.CellClick, LinGrd.CellClick, PntGrd.CellClick, PrpGrd.CellClick, PlnGrd.CellClick, TxtGrd.CellClick, ArcGrd.CellClick, MtxGrd.CellClick
        If e.RowIndex > -1 Then
            ' Column 0 holds "number|handle" in entity grids and just "number" in the properties
            ' grid, so element 0 is the drawing number in both; e.g. "3|645" gives 3 and shows
            ' DwgCol(2).
            Dim strTmp() As String = sender(0, e.RowIndex).Value.ToString.Split("|")
            StaLab.Text = DwgCol(strTmp(0) - 1)
        End If
    End Sub
    ''' <summary>
    ''' Commits a pending edit as soon as the cell turns dirty, so the value is stored in the cell
    ''' at once rather than only when the user leaves the cell.
    ''' </summary>
    Private Sub CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsGrd.CurrentCellDirtyStateChanged, CirGrd.CurrentCellDirtyStateChanged, LinGrd.CurrentCellDirtyStateChanged, PntGrd.CurrentCellDirtyStateChanged, PrpGrd.CurrentCellDirtyStateChanged, PlnGrd.CurrentCellDirtyStateChanged, TxtGrd.CurrentCellDirtyStateChanged, ArcGrd.CurrentCellDirtyStateChanged, MtxGrd.CurrentCellDirtyStateChanged
        If sender.IsCurrentCellDirty = True Then
            sender.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    ''' <summary>
    ''' Marks an edited cell red and tags column 0 of its row with "*". FilSav_Click writes back
    ''' only rows carrying this tag, so any change made without this handler stays unsaved.
    ''' </summary>
    Private Sub CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles InsGrd.CellEndEdit, CirGrd.CellEndEdit, LinGrd.CellEndEdit, PntGrd.CellEndEdit, PrpGrd.CellEndEdit, PlnGrd.CellEndEdit, TxtGrd.CellEndEdit, ArcGrd.CellEndEdit, MtxGrd.CellEndEdit
        sender(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
        sender(0, e.RowIndex).Tag = "*"
    End Sub
    ''' <summary>
    ''' Empties all nine grids. FilOpn_Click calls it before loading so row numbers start afresh,
    ''' and FilSav_Click calls it after writing.
    ''' </summary>
    Private Sub ClearGrids()
        PrpGrd.Rows.Clear()
        ArcGrd.Rows.Clear()
        CirGrd.Rows.Clear()
        InsGrd.Rows.Clear()
        LinGrd.Rows.Clear()
        MtxGrd.Rows.Clear()
        PntGrd.Rows.Clear()
        PlnGrd.Rows.Clear()
        TxtGrd.Rows.Clear()
    End Sub
    Private Sub ClpCpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClpCpy.Click
        ' Copies the selection of the grid on the visible tab.
        GenDataGrid.Copy(CurGrd())
    End Sub
    Private Sub ClpCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClpCut.Click
        GenDataGrid.Cut(CurGrd())
        ' The emptied cells' rows are marked changed as an edit marks them.
        For Each Cel As DataGridViewCell In CurGrd().SelectedCells
            CellEndEdit(CurGrd(), New DataGridViewCellEventArgs(Cel.ColumnIndex, Cel.RowIndex))
        Next
    End Sub
    Private Sub ClpPst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClpPst.Click
        Dim RowCnt As Integer = CurGrd().RowCount
        GenDataGrid.Paste(CurGrd())
        ' Paste turns the cells it changed red; their rows (not those it added) are marked changed as an edit marks them.
        For Each Cel As DataGridViewCell In CurGrd().Rows.Cast(Of DataGridViewRow).Take(RowCnt).SelectMany(Function(R) R.Cells.Cast(Of DataGridViewCell))
            If Cel.Style.ForeColor = Color.Red Then CellEndEdit(CurGrd(), New DataGridViewCellEventArgs(Cel.ColumnIndex, Cel.RowIndex))
        Next
    End Sub
    ''' <summary>The grid of the current tab, in the page order of TblPrt_Click.</summary>
    Private Function CurGrd() As DataGridView
        ' The array is built on each call and indexed by the selected tab, so the grid order here
        ' must match the tab page order; an index outside 0 to 8 raises an exception.
        Return {PrpGrd, ArcGrd, CirGrd, InsGrd, LinGrd, MtxGrd, PntGrd, PlnGrd, TxtGrd}(TabCon.SelectedIndex)
    End Function
    ''' <summary>
    ''' Lets the user pick one or more DWG files, then rebuilds DwgCol and all grids from them: each
    ''' file is checked, opened read-only in memory, and its summary properties and drawing-space
    ''' entities are listed row by row.
    ''' </summary>
    Private Sub FilOpn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilOpn.Click
        Dim dlgFil As New OpenFileDialog
        With dlgFil
            .Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            .Title = "Open Files"
            .Multiselect = True
        End With
        If dlgFil.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim fleNme As String
            Dim chkStr As String
            ' A new selection replaces the previous one entirely, along with any unsaved edits in
            ' the grids.
            DwgCol.Clear()
            ClearGrids()
            Cursor = Cursors.WaitCursor : DoEvents()
            ' Progress is sized to the number of selected files, and each file, including a
            ' skipped one, advances it once.
            ProgressInit(ActEdt, "Loading: ", dlgFil.FileNames.Length)
            For Each fleNme In dlgFil.FileNames
                chkStr = ""
                ' The checks run in order and the first failing one gives the message: missing
                ' file, a ".dwl" lock file beside the drawing, read-only attribute, then a drawing
                ' version newer than the host's.
                If Not File.Exists(fleNme) Then
                    chkStr = "Skipped, Drawing File Missing!"
                ElseIf File.Exists(Path.ChangeExtension(fleNme, "dwl")) Then
                    chkStr = "Skipped, Drawing Lock Found!"
                ElseIf (File.GetAttributes(fleNme) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    chkStr = "Skipped, Drawing is Read Only!"
                ElseIf DwgVersInt(fleNme) > VersionNum(ActEdt) Then
                    chkStr = "Skipped, Drawing Version Higher!"
                End If
                If chkStr.Length = 0 Then
                    ' Added before reading, so DwgCol.Count is this drawing's 1-based number, used
                    ' as the row key in every grid below.
                    DwgCol.Add(fleNme)
                    ' Creates an empty database without a default drawing and fills it from the
                    ' file; the file is opened with shared read/write access.
                    Using ildDeb As New Teigha.DatabaseServices.Database(False, False)
                        ildDeb.ReadDwgFile(fleNme, FileShare.ReadWrite, False, vbNullString)
                        ' This transaction is never committed, so nothing opened here is written
                        ' back to the file; the grids are the only output of the load.
                        Using trnObj As Teigha.DatabaseServices.Transaction = ildDeb.TransactionManager.StartTransaction
                            PrpGrd.Rows.Add()
                            Dim strVal As String = ""
                            Dim dbsInf As New Teigha.DatabaseServices.DatabaseSummaryInfoBuilder(ildDeb.SummaryInfo)
                            Dim enmPrs As IDictionaryEnumerator = dbsInf.CustomPropertyTable.GetEnumerator
                            Dim entTmp As DictionaryEntry
                            While enmPrs.MoveNext
                                entTmp = CType(enmPrs.Current, DictionaryEntry)
                                ' Custom properties become one "key=value" per line, the text
                                ' FilSav_Click splits back into the property table.
                                strVal &= IIf(IsValid(strVal), vbCrLf, "") & entTmp.Key & "=" & entTmp.Value
                            End While
                            ' In the properties grid, column 0 holds only the drawing number, with
                            ' no handle, since the row stands for the whole drawing.
                            PrpGrd(0, PrpGrd.RowCount - 1).Value = DwgCol.Count.ToString
                            PrpGrd(1, PrpGrd.RowCount - 1).Value = dbsInf.Title
                            PrpGrd(2, PrpGrd.RowCount - 1).Value = dbsInf.Subject
                            PrpGrd(3, PrpGrd.RowCount - 1).Value = dbsInf.Author
                            PrpGrd(4, PrpGrd.RowCount - 1).Value = dbsInf.Keywords
                            PrpGrd(5, PrpGrd.RowCount - 1).Value = dbsInf.Comments
                            PrpGrd(6, PrpGrd.RowCount - 1).Value = dbsInf.LastSavedBy
                            PrpGrd(7, PrpGrd.RowCount - 1).Value = dbsInf.RevisionNumber
                            PrpGrd(8, PrpGrd.RowCount - 1).Value = dbsInf.HyperlinkBase
                            PrpGrd(9, PrpGrd.RowCount - 1).Value = strVal
                            Using bltTbl As Teigha.DatabaseServices.BlockTable = trnObj.GetObject(ildDeb.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)
                                For Each objId As Teigha.DatabaseServices.ObjectId In bltTbl
                                    Dim bltRec As Teigha.DatabaseServices.BlockTableRecord = trnObj.GetObject(objId, Teigha.DatabaseServices.OpenMode.ForWrite)
                                    ' Only block records whose names start with *MODEL or *PAPER
                                    ' (any case) are scanned, so model and paper space entities
                                    ' are listed but those inside block definitions are not.
                                    If bltRec.Name.ToUpper.StartsWith("*MODEL") Or bltRec.Name.ToUpper.StartsWith("*PAPER") Then
                                        For Each entId As Teigha.DatabaseServices.ObjectId In bltRec
                                            Using entObj As Teigha.DatabaseServices.Entity = trnObj.GetObject(entId, Teigha.DatabaseServices.OpenMode.ForRead)
                                                ' Dispatches on the exact runtime type name; any
                                                ' entity type not named below is skipped. Each case
                                                ' also runs only when its toggle is checked, and
                                                ' TabCon_Selecting blocks the tab of an unchecked
                                                ' type.
                                                Select Case entObj.GetType.Name
                                                    Case "Arc"
                                                        If TogArc.Checked Then
                                                            ArcGrd.Rows.Add()
                                                            Dim arcEnt As Teigha.DatabaseServices.Arc = entObj
                                                            ' The row key is drawing number, "|", and the handle
                                                            ' as a decimal Int64, e.g. "2|645"; FilSav_Click
                                                            ' splits it and rebuilds the handle from the second
                                                            ' part.
                                                            ArcGrd(0, ArcGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            ' Point3d text comes as "(x,y,z)"; the parentheses
                                                            ' are stripped to leave "x,y,z", the form the save
                                                            ' path hands to STR2PNT.
                                                            ArcGrd(1, ArcGrd.RowCount - 1).Value = arcEnt.Center.ToString.Replace("(", "").Replace(")", "")
                                                            ' Angles are shown in degrees; the save path
                                                            ' converts them back with Deg2Rad.
                                                            ArcGrd(2, ArcGrd.RowCount - 1).Value = Rad2Deg(arcEnt.StartAngle).ToString
                                                            ArcGrd(3, ArcGrd.RowCount - 1).Value = Rad2Deg(arcEnt.EndAngle).ToString
                                                            ArcGrd(4, ArcGrd.RowCount - 1).Value = arcEnt.Radius.ToString
                                                            ArcGrd(5, ArcGrd.RowCount - 1).Value = arcEnt.ColorIndex.ToString
                                                            ArcGrd(6, ArcGrd.RowCount - 1).Value = arcEnt.Layer
                                                            ArcGrd(7, ArcGrd.RowCount - 1).Value = arcEnt.Linetype
                                                        End If
                                                    Case "BlockReference"
                                                        If TogIns.Checked Then
                                                            InsGrd.Rows.Add()
                                                            Dim insEnt As Teigha.DatabaseServices.BlockReference = entObj
                                                            InsGrd(0, InsGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            InsGrd(1, InsGrd.RowCount - 1).Value = insEnt.Position.ToString.Replace("(", "").Replace(")", "")
                                                            InsGrd(2, InsGrd.RowCount - 1).Value = Rad2Deg(insEnt.Rotation).ToString
                                                            InsGrd(3, InsGrd.RowCount - 1).Value = insEnt.ScaleFactors.X.ToString
                                                            InsGrd(4, InsGrd.RowCount - 1).Value = insEnt.ScaleFactors.Y.ToString
                                                            InsGrd(5, InsGrd.RowCount - 1).Value = insEnt.ScaleFactors.Z.ToString
                                                            ' Attributes are listed one "tag=text" per line. A
                                                            ' block with none gets an empty grey cell, and the
                                                            ' save path skips attribute updates for it
                                                            ' regardless of what the cell holds.
                                                            If insEnt.AttributeCollection.Count > 0 Then
                                                                strVal = ""
                                                                For Each attId As Teigha.DatabaseServices.ObjectId In insEnt.AttributeCollection
                                                                    Dim attRef As Teigha.DatabaseServices.AttributeReference = attId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                                                                    strVal &= IIf(IsValid(strVal), vbCrLf, "") & attRef.Tag & "=" & attRef.TextString
                                                                Next
                                                                InsGrd(6, InsGrd.RowCount - 1).Value = strVal
                                                            Else
                                                                InsGrd(6, InsGrd.RowCount - 1).Value = ""
                                                                InsGrd(6, InsGrd.RowCount - 1).Style.BackColor = Color.LightGray
                                                            End If
                                                            InsGrd(7, InsGrd.RowCount - 1).Value = insEnt.ColorIndex.ToString
                                                            InsGrd(8, InsGrd.RowCount - 1).Value = insEnt.Layer
                                                        End If
                                                    Case "Circle"
                                                        If TogCir.Checked Then
                                                            CirGrd.Rows.Add()
                                                            Dim cirEnt As Teigha.DatabaseServices.Circle = entObj
                                                            CirGrd(0, CirGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            CirGrd(1, CirGrd.RowCount - 1).Value = cirEnt.Center.ToString.Replace("(", "").Replace(")", "")
                                                            CirGrd(2, CirGrd.RowCount - 1).Value = cirEnt.Radius.ToString
                                                            CirGrd(3, CirGrd.RowCount - 1).Value = cirEnt.ColorIndex.ToString
                                                            CirGrd(4, CirGrd.RowCount - 1).Value = cirEnt.Layer
                                                            CirGrd(5, CirGrd.RowCount - 1).Value = cirEnt.Linetype
                                                        End If
                                                    Case "Line"
                                                        If TogLin.Checked Then
                                                            LinGrd.Rows.Add()
                                                            Dim linEnt As Teigha.DatabaseServices.Line = entObj
                                                            LinGrd(0, LinGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            LinGrd(1, LinGrd.RowCount - 1).Value = linEnt.StartPoint.ToString.Replace("(", "").Replace(")", "")
                                                            LinGrd(2, LinGrd.RowCount - 1).Value = linEnt.EndPoint.ToString.Replace("(", "").Replace(")", "")
                                                            LinGrd(3, LinGrd.RowCount - 1).Value = linEnt.ColorIndex.ToString
                                                            LinGrd(4, LinGrd.RowCount - 1).Value = linEnt.Layer
                                                            LinGrd(5, LinGrd.RowCount - 1).Value = linEnt.Linetype
                                                        End If
                                                    Case "MText"
                                                        If TogMtx.Checked Then
                                                            MtxGrd.Rows.Add()
                                                            Dim mtxEnt As Teigha.DatabaseServices.MText = entObj
                                                            MtxGrd(0, MtxGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            MtxGrd(1, MtxGrd.RowCount - 1).Value = mtxEnt.Contents
                                                            MtxGrd(2, MtxGrd.RowCount - 1).Value = mtxEnt.Location.ToString.Replace("(", "").Replace(")", "")
                                                            MtxGrd(3, MtxGrd.RowCount - 1).Value = mtxEnt.TextHeight.ToString
                                                            MtxGrd(4, MtxGrd.RowCount - 1).Value = Rad2Deg(mtxEnt.Rotation).ToString
                                                            MtxGrd(5, MtxGrd.RowCount - 1).Value = mtxEnt.Width.ToString
                                                            MtxGrd(6, MtxGrd.RowCount - 1).Value = mtxEnt.ColorIndex.ToString
                                                            MtxGrd(7, MtxGrd.RowCount - 1).Value = mtxEnt.Layer
                                                        End If
                                                    Case "DBPoint"
                                                        If TogPnt.Checked Then
                                                            PntGrd.Rows.Add()
                                                            Dim pntEnt As Teigha.DatabaseServices.DBPoint = entObj
                                                            PntGrd(0, PntGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            PntGrd(1, PntGrd.RowCount - 1).Value = pntEnt.Position.ToString.Replace("(", "").Replace(")", "")
                                                            PntGrd(2, PntGrd.RowCount - 1).Value = pntEnt.ColorIndex.ToString
                                                            PntGrd(3, PntGrd.RowCount - 1).Value = pntEnt.Layer
                                                        End If
                                                    Case "Polyline"
                                                        If TogPln.Checked Then
                                                            PlnGrd.Rows.Add()
                                                            Dim strPnt As String = ""
                                                            Dim plnEnt As Teigha.DatabaseServices.Polyline = entObj
                                                            ' Each vertex is listed as an "x,y,z" line; the save
                                                            ' path reads them back as 2D points through XYZ2P2D.
                                                            For Idx = 0 To plnEnt.NumberOfVertices - 1
                                                                strPnt &= IIf(IsValid(strPnt), vbCrLf, "") & plnEnt.GetPoint3dAt(Idx).ToString.Replace("(", "").Replace(")", "")
                                                            Next
                                                            PlnGrd(0, PlnGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            PlnGrd(1, PlnGrd.RowCount - 1).Value = strPnt
                                                            PlnGrd(2, PlnGrd.RowCount - 1).Value = plnEnt.Elevation.ToString
                                                            ' Stored as a Boolean rather than text; the save
                                                            ' path converts it back with CType.
                                                            PlnGrd(3, PlnGrd.RowCount - 1).Value = plnEnt.Closed
                                                            PlnGrd(4, PlnGrd.RowCount - 1).Value = plnEnt.ConstantWidth.ToString
                                                            PlnGrd(5, PlnGrd.RowCount - 1).Value = plnEnt.ColorIndex.ToString
                                                            PlnGrd(6, PlnGrd.RowCount - 1).Value = plnEnt.Layer
                                                            PlnGrd(7, PlnGrd.RowCount - 1).Value = plnEnt.Linetype
                                                        End If
                                                    Case "DBText"
                                                        If TogTxt.Checked Then
                                                            TxtGrd.Rows.Add()
                                                            Dim txtEnt As Teigha.DatabaseServices.DBText = entObj
                                                            TxtGrd(0, TxtGrd.RowCount - 1).Value = DwgCol.Count.ToString & "|" & entObj.Handle.Value.ToString
                                                            TxtGrd(1, TxtGrd.RowCount - 1).Value = txtEnt.TextString
                                                            TxtGrd(2, TxtGrd.RowCount - 1).Value = txtEnt.Position.ToString.Replace("(", "").Replace(")", "")
                                                            TxtGrd(3, TxtGrd.RowCount - 1).Value = txtEnt.Height.ToString
                                                            TxtGrd(4, TxtGrd.RowCount - 1).Value = Rad2Deg(txtEnt.Rotation).ToString
                                                            TxtGrd(5, TxtGrd.RowCount - 1).Value = txtEnt.WidthFactor.ToString
                                                            TxtGrd(6, TxtGrd.RowCount - 1).Value = txtEnt.ColorIndex.ToString
                                                            TxtGrd(7, TxtGrd.RowCount - 1).Value = txtEnt.Layer
                                                        End If
                                                End Select
                                            End Using
                                        Next
                                    End If
                                Next
                            End Using
                        End Using
                    End Using
                Else
                    ' Skipped files are reported but not added to DwgCol, so they get no rows and
                    ' no number.
                    EchoString(ActEdt, "File: [" & fleNme & "] " & chkStr, True)
                End If
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
            Cursor = Cursors.Default : DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' For each loaded drawing, rechecks the file, re-reads it from disk, applies every tagged row
    ''' of that drawing by handle, and if anything changed saves through a temporary file. Edits are
    ''' matched to the fresh database by handle, so the handles loaded earlier must still exist in
    ''' the file.
    ''' </summary>
    Private Sub FilSav_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilSav.Click
        Cursor = Cursors.WaitCursor : DoEvents()
        ProgressInit(ActEdt, "Saving: ", DwgCol.Count)
        ' Idx+1 is the drawing number used as the row key, matching the DwgCol position set at
        ' load time.
        For Idx As Int16 = 0 To DwgCol.Count - 1
            Dim fleNme As String = DwgCol(Idx)
            Dim chkStr As String = ""
            Dim updFle As Boolean = False
            ' Reused for each entity looked up below; it ends up holding the id of the last entity
            ' changed.
            Dim lckID As New Teigha.DatabaseServices.ObjectId
            ' Names of layers unlocked below so their entities can be opened for write; they are
            ' locked again before commit.
            Dim lckLst As New List(Of String)
            ' Layer and linetype names per entity are gathered while the grids are read and
            ' applied afterwards, because a missing layer or linetype may first have to be created
            ' or loaded. Dictionary.Add throws if one entity id is added twice to the same map.
            Dim lnEtype As New Dictionary(Of Teigha.DatabaseServices.ObjectId, String)
            Dim ltEtype As New Dictionary(Of Teigha.DatabaseServices.ObjectId, String)
            ' The load checks run again here, so a file locked, made read-only or removed after
            ' loading is skipped instead of overwritten.
            If Not File.Exists(fleNme) Then
                chkStr = "Skipped, Drawing File Missing!"
            ElseIf File.Exists(Path.ChangeExtension(fleNme, "dwl")) Then
                chkStr = "Skipped, Drawing Lock Found!"
            ElseIf (File.GetAttributes(fleNme) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                chkStr = "Skipped, Drawing is Read Only!"
            ElseIf DwgVersInt(fleNme) > VersionNum(ActEdt) Then
                chkStr = "Skipped, Drawing Version Higher!"
            End If
            If chkStr.Length = 0 Then
                ' Directory.GetLastWriteTime also works on a file path; the time is restored after
                ' saving when PreDat is checked.
                Dim timEtag As DateTime = Directory.GetLastWriteTime(fleNme)
                Using ildDeb As New Teigha.DatabaseServices.Database(False, False)
                    ildDeb.ReadDwgFile(fleNme, FileShare.ReadWrite, False, vbNullString)
                    Using trnObj As Teigha.DatabaseServices.Transaction = ildDeb.TransactionManager.StartTransaction
                        Using layTab As Teigha.DatabaseServices.LayerTable = CType(ildDeb.LayerTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.LayerTable)
                            For Each objId As Teigha.DatabaseServices.ObjectId In layTab
                                Dim layRec As Teigha.DatabaseServices.LayerTableRecord = trnObj.GetObject(objId, Teigha.DatabaseServices.OpenMode.ForRead)
                                ' Dependent layers are left alone; only the drawing's own locked
                                ' layers are unlocked and recorded.
                                If layRec.IsDependent = True Then Continue For
                                If layRec.IsLocked = True Then
                                    lckLst.Add(layRec.Name)
                                    layRec.UpgradeOpen()
                                    layRec.IsLocked = False
                                End If
                            Next
                        End Using
                            ' Finds this drawing's properties row by the number in column 0 (the
                            ' text value is compared loosely with Idx+1). The loop leaves at the
                            ' first matching row whether it is tagged or not.
                            For Idy As Integer = 0 To PrpGrd.RowCount - 1
                                If PrpGrd(0, Idy).Value = Idx + 1 Then
                                    If PrpGrd(0, Idy).Tag = "*" Then
                                        Dim dbsInf As New Teigha.DatabaseServices.DatabaseSummaryInfoBuilder(ildDeb.SummaryInfo)
                                        dbsInf.Title = PrpGrd(1, Idy).Value
                                        dbsInf.Subject = PrpGrd(2, Idy).Value
                                        dbsInf.Author = PrpGrd(3, Idy).Value
                                        dbsInf.Keywords = PrpGrd(4, Idy).Value
                                        dbsInf.Comments = PrpGrd(5, Idy).Value
                                        dbsInf.LastSavedBy = PrpGrd(6, Idy).Value
                                        dbsInf.RevisionNumber = PrpGrd(7, Idy).Value
                                        dbsInf.HyperlinkBase = PrpGrd(8, Idy).Value
                                        Dim prsTabl As IDictionary = dbsInf.CustomPropertyTable
                                        ' The custom property table is cleared and rebuilt from
                                        ' the cell text, so a line deleted in the grid removes
                                        ' that property.
                                        prsTabl.Clear()
                                        For Each prsStrs As String In CType(PrpGrd(9, Idy).Value.Split(vbCrLf), String())
                                            ' Lines without "=" are dropped. Name and value are
                                            ' split at the first "=" and trimmed, and a repeated
                                            ' name joins its values with a space: "A=1" and "A=2"
                                            ' give A = "1 2".
                                            Dim intEqul As Integer = prsStrs.IndexOf("=")
                                            If intEqul < 0 Then Continue For
                                            Dim prsName As String = prsStrs.Substring(0, intEqul).Trim
                                            Dim prsValu As String = prsStrs.Substring(intEqul + 1).Trim
                                            If prsTabl.Contains(prsName) Then
                                                prsTabl(prsName) &= " " & prsValu
                                            Else
                                                prsTabl.Add(prsName, prsValu)
                                            End If
                                        Next
                                        ' The edited summary is built back into the database; it
                                        ' reaches the file only if the transaction is committed
                                        ' and the drawing is saved below.
                                        ildDeb.SummaryInfo = dbsInf.ToDatabaseSummaryInfo
                                        updFle = True
                                    End If
                                    Exit For
                                End If
                            Next
                            ' Each entity grid follows the same pattern: only rows tagged "*"
                            ' whose drawing number is Idx+1 are applied. The handle text is parsed
                            ' as Int64 and resolved without creating an id; geometry and color are
                            ' set at once, while layer and linetype go into the deferred maps.
                            For Idy As Integer = 0 To ArcGrd.RowCount - 1
                                If ArcGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = ArcGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using arcEnt As Teigha.DatabaseServices.Arc = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            arcEnt.Center = XYZ2P3D(STR2PNT(ArcGrd(1, Idy).Value))
                                            arcEnt.StartAngle = Deg2Rad(ArcGrd(2, Idy).Value)
                                            arcEnt.EndAngle = Deg2Rad(ArcGrd(3, Idy).Value)
                                            arcEnt.Radius = ArcGrd(4, Idy).Value
                                            arcEnt.ColorIndex = ArcGrd(5, Idy).Value
                                            lnEtype.Add(lckID, ArcGrd(6, Idy).Value)
                                            ltEtype.Add(lckID, ArcGrd(7, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            For Idy As Integer = 0 To InsGrd.RowCount - 1
                                If InsGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = InsGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using insEnt As Teigha.DatabaseServices.BlockReference = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            insEnt.Position = XYZ2P3D(STR2PNT(InsGrd(1, Idy).Value))
                                            insEnt.Rotation = Deg2Rad(InsGrd(2, Idy).Value)
                                            ' The three scale columns become one Scale3d in X, Y,
                                            ' Z order.
                                            insEnt.ScaleFactors = New Teigha.Geometry.Scale3d(InsGrd(3, Idy).Value, InsGrd(4, Idy).Value, InsGrd(5, Idy).Value)
                                            If insEnt.AttributeCollection.Count > 0 Then
                                                Dim tmpStr As String = InsGrd(6, Idy).Value
                                                ' The cell's lines are split at CR, and the LF left
                                                ' at the start of each piece is stripped below
                                                ' before the tag is compared.
                                                Dim strArr As New List(Of String)(tmpStr.Split(vbCr))
                                                For Each objID As Teigha.DatabaseServices.ObjectId In insEnt.AttributeCollection
                                                    Dim attRef As Teigha.DatabaseServices.AttributeReference = objID.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                                                    For Each tmpStr In strArr
                                                        ' Splits at the first "=" only, so text may itself
                                                        ' contain "="; "NO=A=1" gives tag "NO" and text
                                                        ' "A=1". Tags must match exactly, and the first
                                                        ' matching line wins.
                                                        Dim attArr() As String = tmpStr.Replace(vbLf, "").Split(New Char() {"="c}, 2)
                                                        If attRef.Tag = attArr(0) Then
                                                            attRef.TextString = attArr(1)
                                                            ' AdjustAlignment recomputes the attribute's
                                                            ' placement for its justification after the text
                                                            ' change. The host's working database is switched to
                                                            ' this drawing for the call and restored right
                                                            ' after, so it is left as it was.
                                                            Dim dbwdbs As Teigha.DatabaseServices.Database = Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase
                                                            Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase = ildDeb
                                                            attRef.AdjustAlignment(ildDeb)
                                                            Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase = dbwdbs
                                                            Exit For
                                                        End If
                                                    Next
                                                Next
                                            End If
                                            insEnt.ColorIndex = InsGrd(7, Idy).Value
                                            lnEtype.Add(lckID, InsGrd(8, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            For Idy As Integer = 0 To CirGrd.RowCount - 1
                                If CirGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = CirGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using cirEnt As Teigha.DatabaseServices.Circle = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            cirEnt.Center = XYZ2P3D(STR2PNT(CirGrd(1, Idy).Value))
                                            cirEnt.Radius = CirGrd(2, Idy).Value
                                            cirEnt.ColorIndex = CirGrd(3, Idy).Value
                                            lnEtype.Add(lckID, CirGrd(4, Idy).Value)
                                            ltEtype.Add(lckID, CirGrd(5, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            For Idy As Integer = 0 To LinGrd.RowCount - 1
                                If LinGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = LinGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using linEnt As Teigha.DatabaseServices.Line = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            linEnt.StartPoint = XYZ2P3D(STR2PNT(LinGrd(1, Idy).Value))
                                            linEnt.EndPoint = XYZ2P3D(STR2PNT(LinGrd(2, Idy).Value))
                                            linEnt.ColorIndex = LinGrd(3, Idy).Value
                                            lnEtype.Add(lckID, LinGrd(4, Idy).Value)
                                            ltEtype.Add(lckID, LinGrd(5, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            For Idy As Integer = 0 To MtxGrd.RowCount - 1
                                If MtxGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = MtxGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using mtxEnt As Teigha.DatabaseServices.MText = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            mtxEnt.Contents = MtxGrd(1, Idy).Value
                                            mtxEnt.Location = XYZ2P3D(STR2PNT(MtxGrd(2, Idy).Value))
                                            mtxEnt.TextHeight = MtxGrd(3, Idy).Value
                                            mtxEnt.Rotation = Deg2Rad(MtxGrd(4, Idy).Value)
                                            mtxEnt.Width = MtxGrd(5, Idy).Value
                                            mtxEnt.ColorIndex = MtxGrd(6, Idy).Value
                                            lnEtype.Add(lckID, MtxGrd(7, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            For Idy As Integer = 0 To PntGrd.RowCount - 1
                                If PntGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = PntGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using pntEnt As Teigha.DatabaseServices.DBPoint = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            pntEnt.Position = XYZ2P3D(STR2PNT(PntGrd(1, Idy).Value))
                                            pntEnt.ColorIndex = PntGrd(2, Idy).Value
                                            lnEtype.Add(lckID, PntGrd(3, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            For Idy As Integer = 0 To PlnGrd.RowCount - 1
                                If PlnGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = PlnGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using plnEnt As Teigha.DatabaseServices.Polyline = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            Dim tmpStr As String = PlnGrd(1, Idy).Value
                                            Dim strArr As New List(Of String)(tmpStr.Split(vbCr))
                                            Dim NewArr As New List(Of String)
                                            For Each pntStr As String In strArr
                                                If IsValid(pntStr) = True Then NewArr.Add(pntStr)
                                            Next
                                            ' ifnNum is the current vertex count minus the number
                                            ' of non-blank point lines. With 5 vertices and 3
                                            ' lines the first two vertices are removed; with 2
                                            ' vertices and 4 lines two (0,0) vertices are inserted
                                            ' at the front.
                                            Dim ifnNum As Integer = plnEnt.NumberOfVertices - NewArr.Count
                                            For Idz As Integer = 0 To Math.Abs(ifnNum) - 1
                                                If ifnNum > 0 Then
                                                    plnEnt.RemoveVertexAt(0)
                                                ElseIf ifnNum < 0 Then
                                                    plnEnt.AddVertexAt(0, New Teigha.Geometry.Point2d(0, 0), 0, 0, 0)
                                                End If
                                            Next
                                            ' Every remaining vertex then gets its position from
                                            ' the lines in order, so only the point text decides
                                            ' the new vertex positions.
                                            For Idz As Integer = 0 To NewArr.Count - 1
                                                plnEnt.SetPointAt(Idz, XYZ2P2D(STR2PNT(NewArr(Idz))))
                                            Next
                                            plnEnt.Elevation = PlnGrd(2, Idy).Value
                                            plnEnt.Closed = CType(PlnGrd(3, Idy).Value, Boolean)
                                            plnEnt.ConstantWidth = PlnGrd(4, Idy).Value
                                            plnEnt.ColorIndex = PlnGrd(5, Idy).Value
                                            lnEtype.Add(lckID, PlnGrd(6, Idy).Value)
                                            ltEtype.Add(lckID, PlnGrd(7, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            For Idy As Integer = 0 To TxtGrd.RowCount - 1
                                If TxtGrd(0, Idy).Tag = "*" Then
                                    Dim tmpArr() As String = TxtGrd(0, Idy).Value.ToString.Split("|")
                                    If CInt(tmpArr(0)) = Idx + 1 Then
                                        lckID = ildDeb.GetObjectId(False, New Teigha.DatabaseServices.Handle(CType(tmpArr(1), Int64)), 0)
                                        Using txtEnt As Teigha.DatabaseServices.DBText = trnObj.GetObject(lckID, Teigha.DatabaseServices.OpenMode.ForWrite)
                                            txtEnt.TextString = TxtGrd(1, Idy).Value
                                            txtEnt.Position = XYZ2P3D(STR2PNT(TxtGrd(2, Idy).Value))
                                            txtEnt.Height = TxtGrd(3, Idy).Value
                                            txtEnt.Rotation = Deg2Rad(TxtGrd(4, Idy).Value)
                                            txtEnt.WidthFactor = TxtGrd(5, Idy).Value
                                            txtEnt.ColorIndex = TxtGrd(6, Idy).Value
                                            lnEtype.Add(lckID, TxtGrd(7, Idy).Value)
                                        End Using
                                        updFle = True
                                    End If
                                End If
                            Next
                            ' Applies the gathered layer names. A name missing from the layer
                            ' table is added as a new default layer first, so the assignment
                            ' always finds it.
                            If lnEtype.Count > 0 Then
                                For Each dicItm As KeyValuePair(Of Teigha.DatabaseServices.ObjectId, String) In lnEtype
                                    Using entObj As Teigha.DatabaseServices.Entity = trnObj.GetObject(dicItm.Key, Teigha.DatabaseServices.OpenMode.ForWrite)
                                        Using layTab As Teigha.DatabaseServices.LayerTable = CType(ildDeb.LayerTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.LayerTable)
                                            If Not layTab.Has(dicItm.Value) Then
                                                Dim layRec As New Teigha.DatabaseServices.LayerTableRecord
                                                layRec.Name = dicItm.Value
                                                layTab.Add(layRec)
                                                trnObj.AddNewlyCreatedDBObject(layRec, True)
                                            End If
                                            If layTab.Has(dicItm.Value) Then entObj.Layer = dicItm.Value
                                        End Using
                                    End Using
                                Next
                            End If
                            ' A missing linetype is loaded from ACAD.LIN if possible; a load
                            ' failure is ignored and the entity keeps its current linetype.
                            If ltEtype.Count > 0 Then
                                For Each dicItm As KeyValuePair(Of Teigha.DatabaseServices.ObjectId, String) In ltEtype
                                    Using entObj As Teigha.DatabaseServices.Entity = trnObj.GetObject(dicItm.Key, Teigha.DatabaseServices.OpenMode.ForWrite)
                                        Using linTab As Teigha.DatabaseServices.LinetypeTable = CType(ildDeb.LinetypeTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.LinetypeTable)
                                            If Not linTab.Has(dicItm.Value) Then
                                                Try
                                                    linTab.Database.LoadLineTypeFile(dicItm.Value, "ACAD.LIN")
                                                Catch ex As Exception
                                                End Try
                                            End If
                                            If linTab.Has(dicItm.Value) Then entObj.Linetype = dicItm.Value
                                        End Using
                                    End Using
                                Next
                            End If
                            ' With no tagged change for this drawing, the transaction is disposed
                            ' uncommitted, so the unlocking and everything else done here is
                            ' dropped and the file is not touched.
                            If updFle = True Then
                                ' Layers unlocked at the start are locked again inside the same
                                ' transaction, so the saved file keeps its lock states.
                                If lckLst.Count > 0 Then
                                    For Each lckItm As String In lckLst
                                        Using layTab As Teigha.DatabaseServices.LayerTable = CType(ildDeb.LayerTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.LayerTable)
                                            Dim layRec As Teigha.DatabaseServices.LayerTableRecord = CType(trnObj.GetObject(layTab(lckItm), Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.LayerTableRecord)
                                            layRec.IsLocked = True
                                        End Using
                                    Next
                                End If
                                trnObj.Commit()
                                If DwgBak.Checked Then
                                    ' File.Delete does not throw when the file is absent, so the
                                    ' copy always starts from a clean ".bak" beside the drawing.
                                    Dim copName As String = Path.GetDirectoryName(fleNme) & "\" & Path.GetFileNameWithoutExtension(fleNme) & ".bak"
                                    System.IO.File.Delete(copName)
                                    System.IO.File.Copy(fleNme, copName)
                                End If
                                ' Keeps the thumbnail read from the file instead of generating a
                                ' new one.
                                ildDeb.RetainOriginalThumbnailBitmap = True
                                Dim tmpName As String = System.IO.Path.GetDirectoryName(fleNme) & "\" & System.IO.Path.GetFileNameWithoutExtension(fleNme) & ".tmp"
                                ' Current writes the host's current format whatever the drawing's
                                ' own version, which the status line warns about at load.
                                ' Loads the rest of the drawing into memory and releases the
                                ' source file so it can be replaced below.
                                ildDeb.CloseInput(True)
                                ' Saving to a ".tmp" file first and replacing the original only
                                ' afterwards leaves the original file in place if SaveAs fails.
                                ildDeb.SaveAs(tmpName, Teigha.DatabaseServices.DwgVersion.Current)
                                File.Delete(fleNme)
                                File.Move(tmpName, fleNme)
                                ' Directory.SetLastWriteTime also accepts a file path; this puts
                                ' back the time recorded before the update.
                                If PreDat.Checked = True Then Directory.SetLastWriteTime(fleNme, timEtag)
                                EchoString(ActEdt, "DS> File: [" & fleNme & "] Processed, Drawing File Updated!", True)
                            Else
                                EchoString(ActEdt, "DS> File: [" & fleNme & "] Evaluated, Drawing File Unchanged!", True)
                            End If
                    End Using
                End Using
            Else
                EchoString(ActEdt, "DS> File: [" & fleNme & "] " & chkStr, True)
            End If
            ProgressBump(ActEdt)
        Next
        ' DwgCol is kept but the grids are cleared, so a second save without reopening finds no
        ' rows and reports each drawing unchanged.
        ProgressStop(ActEdt)
        Cursor = Cursors.Default : DoEvents()
        ClearGrids()
    End Sub
    ''' <summary>
    ''' Needs KeyPreview, set in MainForm_Load, so Escape reaches the form even while a grid has
    ''' focus.
    ''' </summary>
    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Applies the dark theme when the host is set to use one.
        If DarkTheme(ActEdt) = True Then SetDark(CType(Me, Control), AppUseBlu)
        ' Tells the user the format every save writes, as reported by SaveFormat.
        StaLab.Text = "Important: All drawings are saved in " & SaveFormat(ActEdt) & " format!"
        Me.KeyPreview = True
    End Sub
    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
    ''' <summary>
    ''' Sends the grid of the visible tab to SendToBrowser.
    ''' </summary>
    Private Sub TblPrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblPrt.Click
        ' Case numbers follow the page order added to TabCon in the designer. Moving a page means
        ' renumbering here, in CurGrd and in TabCon_Selecting.
        Select Case TabCon.SelectedIndex
            Case 0 : SendToBrowser(PrpGrd)
            Case 1 : SendToBrowser(ArcGrd)
            Case 2 : SendToBrowser(CirGrd)
            Case 3 : SendToBrowser(InsGrd)
            Case 4 : SendToBrowser(LinGrd)
            Case 5 : SendToBrowser(MtxGrd)
            Case 6 : SendToBrowser(PntGrd)
            Case 7 : SendToBrowser(PlnGrd)
            Case 8 : SendToBrowser(TxtGrd)
        End Select
    End Sub
    ''' <summary>
    ''' Cancels moving to an entity tab whose toggle is unchecked, since FilOpn_Click loads no rows
    ''' for that type. Page 0 (properties) has no case and can always be selected.
    ''' </summary>
    Private Sub TabCon_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabCon.Selecting
        Select Case e.TabPageIndex
            Case 1 : e.Cancel = Not TogArc.Checked
            Case 2 : e.Cancel = Not TogCir.Checked
            Case 3 : e.Cancel = Not TogIns.Checked
            Case 4 : e.Cancel = Not TogLin.Checked
            Case 5 : e.Cancel = Not TogMtx.Checked
            Case 6 : e.Cancel = Not TogPnt.Checked
            Case 7 : e.Cancel = Not TogPln.Checked
            Case 8 : e.Cancel = Not TogTxt.Checked
        End Select
    End Sub
End Class
