' Event handlers for four tabs of a form. The first keeps a find/replace rule list, ReplaceData,
' and saves it as a count-prefixed text file. The second reads the host application's system
' variables into a grid of names. The third queues layer-state commands whose arguments are
' gathered from dialogs. The fourth filters the pre-collected records in TablesDatLst by object
' type into a results grid and passes that grid to copy, file, print, table, Excel and Word
' helpers. The tables handler does nothing until TablesDatLst holds records and an object type
' with a known column list is selected.
Imports System.IO
Imports System.Text
Imports DotNetSupp
Imports BRX = Bricscad.ApplicationServices
Imports BRXDBX = Teigha.DatabaseServices
Imports BRXGEX = Teigha.GraphicsInterface
Imports BRXGEM = Teigha.Geometry
Imports BRXRX = Teigha.Runtime
Imports BRXEDI = Bricscad.EditorInput
Imports BRXWND = Bricscad.Windows
Partial Public Class DwgProcess
    Inherits System.Windows.Forms.Form
#Region "Replace"
    'REPLACE DATA STRUCTURE******************************************************************************************
    Private Structure RepRec
        ''' <summary>
        ''' ReplaceSave_Click writes these three fields as separate lines in this order, so the
        ''' write order, not the declaration order, defines the file layout.
        ''' </summary>
        Dim ObjTyp As String
        Dim FndDat As String
        Dim RepDat As String
    End Structure
    ''' <summary>
    ''' The file's first line is the record count, followed by three lines per record, so two rules
    ''' produce a seven-line file.
    ''' </summary>
    Private Sub ReplaceSave_Click(sender As Object, e As EventArgs) Handles ReplaceSave.Click
        Using SD As New SaveFileDialog
            With SD
                .Filter = "All Supported Formats|*.frd;*.fru|Find Replace Data (*.frd)|*.frd|Find Replace Unicode (*.fru)|*.fru"
                .Title = "Create Data File"
                If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                Dim Myencoding As Encoding = Encoding.Default
                ' The uppercased name is checked, so a .fru or .FRU file gets UTF-16
                ' (Encoding.Unicode) and every other name gets the system default encoding.
                If .FileName.ToUpper.EndsWith("FRU") Then Myencoding = Encoding.Unicode
                Using sw As New StreamWriter(.FileName, False, Myencoding)
                    sw.WriteLine(ReplaceData.Count.ToString)
                    For Each ReplaceTemp In ReplaceData
                        sw.WriteLine(ReplaceTemp.ObjTyp)
                        sw.WriteLine(ReplaceTemp.FndDat)
                        sw.WriteLine(ReplaceTemp.RepDat)
                    Next
                    sw.Close()
                End Using
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Sorts ReplaceData in place with its element type's default comparer, then ReplaceListUpdate
    ''' redraws the list so the display matches the new order.
    ''' </summary>
    Private Sub ReplaceSort_Click(sender As Object, e As EventArgs) Handles ReplaceSort.Click
        ReplaceData.Sort()
        ReplaceListUpdate()
    End Sub
    ''' <summary>
    ''' Records are separated by ¦ and fields by », so "a»b»c¦d»e»f" becomes two rows. Each record
    ''' needs at least three fields, and any further fields are ignored.
    ''' </summary>
    Private Sub ReplaceStr2Grd(ByVal GrdObj As DataGridView, ByVal DatStr As String)
        ' The grid is cleared before validation, so an invalid or empty string leaves it empty
        ' rather than unchanged.
        GrdObj.Rows.Clear()
        If DatStr.IsValid Then
            For Each TmpStr In DatStr.Split("¦")
                Dim StrArr As String() = TmpStr.Split("»")
                GrdObj.Rows.Add(StrArr(0), StrArr(1), StrArr(2))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Committing as soon as the cell is dirty pushes checkbox and combo edits into the grid at
    ''' once, instead of waiting until focus leaves the cell.
    ''' </summary>
    Private Sub ReplaceFndGrd_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles ReplaceFndGrd.CurrentCellDirtyStateChanged
        If ReplaceFndGrd.IsCurrentCellDirty Then ReplaceFndGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub ReplaceRepGrd_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles ReplaceRepGrd.CurrentCellDirtyStateChanged
        If ReplaceRepGrd.IsCurrentCellDirty Then ReplaceRepGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub
#End Region
#Region "VariableList"
    Private Sub VarAdd_Click(sender As Object, e As EventArgs) Handles VarAdd.Click
        GenDataGrid.RowAdd(VarGrd)
    End Sub
    Private Sub VarGrd_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles VarGrd.CurrentCellDirtyStateChanged
        If VarGrd.IsCurrentCellDirty Then VarGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub
    Private Sub VarDel_Click(sender As Object, e As EventArgs) Handles VarDel.Click
        GenDataGrid.RowDelete(VarGrd)
    End Sub
    Private Sub VarGet_Click(sender As Object, e As EventArgs) Handles VarGet.Click
        ' With no rows there is no current row to read the variable name from.
        If VarGrd.RowCount <= 0 Then Exit Sub
        ' Column 0 of the current row holds the variable name, and the formatted value is written
        ' back to column 1 of the same row.
        Dim RsltStr As String = "", myvar As Object = BRX.Application.GetSystemVariable(VarGrd.Item(0, VarGrd.CurrentRow.Index).Value)
        Select Case VarType(myvar)
            Case VariantType.Double : RsltStr = FormatSig(CDbl(myvar), 16)
            Case VariantType.Integer, VariantType.Long, VariantType.Short, VariantType.String : RsltStr = CStr(myvar)
            ' A value of this type is a point array of doubles. If UBound is 2 there are three
            ' elements and the result is "x,y,z"; otherwise it is "x,y".
            Case VariantType.Array + VariantType.Double
                RsltStr = FormatSig(CDbl(myvar(0)), 16) + "," + FormatSig(CDbl(myvar(1)), 16)
                If UBound(myvar) = 2 Then RsltStr += "," + FormatSig(CDbl(myvar(2)), 16)
            ' For an unrecognised type RsltStr stays empty, so the next line clears the value
            ' cell.
            Case Else : MsgBox("Unrecognized Variable Type - Contact AlreMex!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Select
        VarGrd.Item(1, VarGrd.CurrentRow.Index).Value = RsltStr
    End Sub
    Private Sub VarLod_Click(sender As Object, e As EventArgs) Handles VarLod.Click
        GenDataGrid.FileLoad(VarGrd, "ZalvaVio Variable List (*.tvl)", "")
    End Sub
    Private Sub VarNew_Click(sender As Object, e As EventArgs) Handles VarNew.Click
        VarGrd.Rows.Clear()
    End Sub
    Private Sub VarPrt_Click(sender As Object, e As EventArgs) Handles VarPrt.Click
        SupExtDataGrid.SendToBrowser(VarGrd)
    End Sub
    Private Sub VarSav_Click(sender As Object, e As EventArgs) Handles VarSav.Click
        GenDataGrid.FileSave(VarGrd, "ZalvaVio Variable List (*.tvl)")
    End Sub
#End Region
#Region "LayerStates"
    ''' <summary>
    ''' Each row pairs the command name selected in StaCmd with one argument: a state name,
    ''' "NAME=text" or "OLD=NEW" entered as typed, a folder path, or a .las file path. Blank input,
    ''' a cancelled dialog or an unlisted command adds no row.
    ''' </summary>
    Private Sub StaAdd_Click(sender As Object, e As EventArgs) Handles StaAdd.Click
        Dim MyCmd As String = StaCmd.Text
        Select Case MyCmd
            Case "Delete"
                ' Exit Sub sits inside the Else branch, so the row is added and the handler
                ' leaves. Both branches end the handler.
                Dim StateName As String = InputBox("Layer State Name:", Me.Text) : If Not StateName.IsValid Then Exit Sub Else StaGrd.Rows.Add(StaCmd.Text, StateName) : Exit Sub
            Case "Describe"
                ' The "NAME=description" text is stored unsplit; nothing here checks that it
                ' contains an equal sign.
                Dim StateName As String = InputBox("Enter layer state name followed by an equal
sign and the description to use, such as:

STATENAME=New Description for State", Me.Text) : If Not StateName.IsValid Then Exit Sub Else StaGrd.Rows.Add(StaCmd.Text, StateName) : Exit Sub
            Case "Export"
                Dim FD As New FolderBrowserDialog
                ' Browsing starts at the current directory and offers no new-folder button, so
                ' only an existing folder can be chosen.
                With FD : .Description = "Select Folder" : .ShowNewFolderButton = False : .SelectedPath = CurDir() : End With : If FD.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                StaGrd.Rows.Add(StaCmd.Text, FD.SelectedPath)
            Case "Import"
                Dim OD As New OpenFileDialog
                With OD : .Filter = "AutoCAD Layer State Files (*.las)|*.las" : .Title = "Select Data Files" : .Multiselect = True : End With
                If OD.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                ' Multiselect is enabled, so each chosen file becomes its own Import row.
                For Each MyFil In OD.FileNames : StaGrd.Rows.Add(StaCmd.Text, MyFil) : Next
            Case "Rename"
                Dim StateName As String = InputBox("Enter old layer state name followed by an equal
sign and the new state name to use, such as:

OLDNAME=NEWNAME", Me.Text) : If Not StateName.IsValid Then Exit Sub Else StaGrd.Rows.Add(StaCmd.Text, StateName) : Exit Sub
            Case "Restore"
                Dim StateName As String = InputBox("Layer State Name:", Me.Text) : If StateName.IsValid Then StaGrd.Rows.Add(StaCmd.Text, StateName)
            Case Else
        End Select
    End Sub
    Private Sub StaDel_Click(sender As Object, e As EventArgs) Handles StaDel.Click
        GenDataGrid.RowDelete(StaGrd)
    End Sub
    ''' <summary>
    ''' Row order is the only order kept for the queued commands, so these moves are the only way to
    ''' change the sequence.
    ''' </summary>
    Private Sub StaMup_Click(sender As Object, e As EventArgs) Handles StaMup.Click
        GenDataGrid.MoveRowsUp(StaGrd)
    End Sub
    Private Sub StaMdn_Click(sender As Object, e As EventArgs) Handles StaMdn.Click
        GenDataGrid.MoveRowsDown(StaGrd)
    End Sub
    Private Sub StaNew_Click(sender As Object, e As EventArgs) Handles StaNew.Click
        StaGrd.Rows.Clear()
    End Sub
#End Region
#Region "Tables"
    ''' <summary>
    ''' Each TablesDatLst entry is "Type¦value1¦value2…": the first field names the object type and
    ''' the remaining fields follow the column list chosen below.
    ''' </summary>
    Private Sub TablesObjTyp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TablesObjTyp.SelectedIndexChanged
        If TablesDatLst.Count <= 0 Then Exit Sub
        If Not TablesObjTyp.Text.IsValid Then Exit Sub
        Dim ValProFnd As String = ""
        Select Case TablesObjTyp.Text
            Case "AppID" : ValProFnd = "Name|Drawing"
            Case "Block" : ValProFnd = "Name|HasAtt|Explodable|IsAnonymous|IsDynamicBlock|IsLayout|OriginX|OriginY|OriginZ|Description|Drawing"
            Case "DimStyle" : ValProFnd = "Name|Drawing"
            Case "Group" : ValProFnd = "Name|IsAnonymous|NumEntities|Selectable|Drawing"
            Case "Layer" : ValProFnd = "Name|On|Freeze|Lock|Color|Linetype|Lineweight|PlotStyle|Plot|Description|Used|Drawing"
            Case "Layout" : ValProFnd = "Name|CanonicalMediaName|CurrentStyleSheet|CustomPrintScale|DrawViewportsFirst|PlotAsRaster|PlotCentered|PlotConfigurationName|PlotHidden|PlotOrigin|PlotPaperMargins|PlotPaperSize|PlotPaperUnits|PlotPlotStyles|PlotRotation|PlotSettingsName|PlotWindowArea|PlotWireframe|PrintLineweights|ScaleLineweights|UseStandardScale|Drawing"
            Case "Linetype" : ValProFnd = "Name|AsciiDescription|Comments|IsScaledToFit|NumDashes|PatternLength|Drawing"
            Case "Properties" : ValProFnd = "Title|Subject|Author|Keywords|Comments|LastSavedBy|RevisionNumber|Custom|Drawing"
            Case "TableStyle" : ValProFnd = "Name|FlowDirection|HorizontalCellMargin|IsHeaderSuppressed|IsTitleSuppressed|VerticalCellMargin|Description|Drawing"
            Case "TextStyle" : ValProFnd = "Name|BigFontFileName|FileName|Font|IsShapeFile|IsVertical|ObliquingAngle|PriorSize|TextSize|Drawing"
            Case "UCS" : ValProFnd = "Name|Origin|XAxis|YAxis|Drawing"
            Case "View" : ValProFnd = "Name|CategoryName|IsPaperspaceView|IsUcsAssociatedToView|LayerState|LayoutName|Drawing"
            Case "Xref" : ValProFnd = "Name|PathName|Drawing"
        End Select
        ' An unlisted object type exits before the grid is cleared, so the previous results stay
        ' visible.
        If Not ValProFnd.IsValid Then Exit Sub
        ' Layout is suspended while columns and rows are rebuilt so the grid does not redraw for
        ' every row; it resumes at the end.
        Me.Cursor = Cursors.WaitCursor : TablesResGrd.SuspendLayout() : TablesResGrd.Rows.Clear() : TablesResGrd.Columns.Clear()
        Dim PrpNamArr As String() = ValProFnd.Split("|")
        ' Each column key is the property name with a leading underscore, and the auto-size step
        ' looks columns up by that same key.
        For Each PrpNam As String In PrpNamArr : TablesResGrd.Columns.Add("_" + PrpNam, PrpNam) : Next
        For Each resstr As String In TablesDatLst
            ' Only records whose text starts with the selected type name are shown.
            If resstr.StartsWith(TablesObjTyp.Text) Then
                TablesResGrd.Rows.Add()
                Dim myobjarr As String() = resstr.Split("¦")
                Dim RowNum As Integer = TablesResGrd.RowCount - 1
                ' The value at field index Col goes to column Col-1. For "Layer¦0¦True¦…", the "0"
                ' lands in Name and "True" in On. A record with fewer values leaves its trailing
                ' cells empty.
                For Col As Int16 = 1 To myobjarr.Length - 1
                    TablesResGrd.Item(Col - 1, RowNum).Value = myobjarr(Col)
                Next
            End If
        Next
        ' Auto-sizing is applied once, after all rows are filled, so widths fit every cell without
        ' being recalculated during the fill.
        For Each PrpNam As String In PrpNamArr : TablesResGrd.Columns.Item("_" + PrpNam).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells : Next
        TablesResGrd.ResumeLayout() : Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This handler and the export handlers below all receive TablesResGrd as filtered by the last
    ''' type selection, so they see only that type's columns and rows.
    ''' </summary>
    Private Sub TablesClpCpy_Click(sender As Object, e As EventArgs) Handles TablesClpCpy.Click
        GenDataGrid.Copy(TablesResGrd)
    End Sub
    Private Sub TablesFilSav_Click(sender As Object, e As EventArgs) Handles TablesFilSav.Click
        GenDataGrid.SendToFile(TablesResGrd)
    End Sub
    Private Sub TablesPrint_Click(sender As Object, e As EventArgs) Handles TablesPrint.Click
        SupExtDataGrid.SendToBrowser(TablesResGrd)
    End Sub
    Private Sub TablesDrwTbl_Click(sender As Object, e As EventArgs) Handles TablesDrwTbl.Click
        SupExtDataGrid.SendToTable(TablesResGrd)
    End Sub
    Private Sub TablesExpExl_Click(sender As Object, e As EventArgs) Handles TablesExpExl.Click
        GenDataGrid.SendToExcel(TablesResGrd, False)
    End Sub
    Private Sub TablesExpWrd_Click(sender As Object, e As EventArgs) Handles TablesExpWrd.Click
        GenDataGrid.SendToWord(TablesResGrd, False)
    End Sub
#End Region
End Class
