' Counts the block inserts the user picks and lists each distinct block name with its count in
' PrcGrd. For dynamic blocks, the key can also carry the value of the first dynamic property whose
' name matches one of the comma-separated wildcard patterns in PrpMth. Those patterns are read
' from the registry when the form loads and written back when it closes. Each selection rebuilds
' the grid, and the other buttons pass the same grid to shared helpers for the clipboard, a
' drawing table, Excel, Word, a file or the browser.
#If (BRX_APP = 1) Then
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
#Else
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
#End If

Public Class BlkSumReport

    ''' <summary>
    ''' Used as the registry subkey for the saved PrpMth patterns and as the key for the help topic.
    ''' </summary>
    Private ObjKey As String = "BlkSumRep"

    '==========================================================================COPY
    Private Sub ClpCpy_Click(sender As System.Object, e As System.EventArgs) Handles ClpCpy.Click
        '-----------------------------------------------------------------------------SUPPORT
        DotNetSupp.GenDataGrid.Copy(PrcGrd)
    End Sub
    '==========================================================================CAD
    Private Sub DrwTbl_Click(sender As System.Object, e As System.EventArgs) Handles DrwTbl.Click
        '-----------------------------------------------------------------------------EXTENSION
        If AddSym.Checked Then
            ' A temporary Symbol column is placed at index 1, so the table gets the count, then
            ' the symbol, then the other columns.
            Dim NewCol As New DataGridViewTextBoxColumn
            NewCol.Name = "BlkSym"
            NewCol.HeaderText = "Symbol"
            PrcGrd.Columns.Insert(1, NewCol)
            For i As Int16 = 0 To PrcGrd.RowCount - 1
                ' Wraps each block name as a symbol, so "Door" becomes "<<Door>>".
                PrcGrd.Item("BlkSym", i).Value = "<<" & PrcGrd.Item("BlkNam", i).Value & ">>"
            Next
            '-----------------------------------------------------------------------------DESTINATION
            SupExtDataGrid.SendToTable(PrcGrd)
            ' Dropping the column after sending puts the grid back in its report layout. Without
            ' this, the next click would try to add a second column named BlkSym.
            PrcGrd.Columns.Remove("BlkSym")
        Else
            SupExtDataGrid.SendToTable(PrcGrd)
        End If
    End Sub
    '==========================================================================EXCEL
    Private Sub ExpExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpExl.Click
        DotNetSupp.GenDataGrid.SendToExcel(PrcGrd, False)
    End Sub
    '==========================================================================WORD
    Private Sub ExpWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpWrd.Click
        DotNetSupp.GenDataGrid.SendToWord(PrcGrd, False)
    End Sub
    '==========================================================================FILE
    Private Sub FilSav_Click(sender As System.Object, e As System.EventArgs) Handles FilSav.Click
        '-----------------------------------------------------------------------------SUPPORT
        DotNetSupp.GenDataGrid.SendToFile(PrcGrd)
    End Sub
    '==========================================================================HELP
    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub
    '==========================================================================INITILIZE
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '-----------------------------------------------------------------------------EXTENSION
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        '-----------------------------------------------------------------------------SUPPORT
        PrpMth.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PrpMth", "Visibility*,Lookup*"))
    End Sub
    '==========================================================================PRINT
    Private Sub Print_Click(sender As System.Object, e As System.EventArgs) Handles Print.Click
        SupExtDataGrid.SendToBrowser(PrcGrd)
    End Sub
    '==========================================================================EXIT
    Private Sub MainForm_FormClosing(sender As System.Object,
                                     e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-----------------------------------------------------------------------------SUPPORT
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PrpMth", PrpMth.Text)
    End Sub

    '==========================================================================BLOCK
    Private Sub SelObj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelObj.Click
        '-----------------------------------------------------------------------------Main
        Me.Hide()
        '-----------------------------------------------------------------------------Support
        Dim Types(0) As Int16
        Dim Arguments(0) As String
        ' The start code (entity type) filtered to "INSERT" limits the pick to block references.
        Types(0) = DxfCode.Start
        Arguments(0) = "INSERT"
        ' The selection comes back as a list of handle values. With an empty list, no transaction
        ' is opened, the grid keeps its previous report and the form is just shown again.
        Dim ssList As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Inserts ...", Types, Arguments)
        If ssList.Count > 0 Then
            ' The split does no trimming, so "Visibility*, Lookup*" gives the pattern " Lookup*"
            ' with a leading space. Blank text still gives one empty pattern, and with Like it
            ' matches only an empty property name.
            Dim PrpLst As New List(Of String)(PrpMth.Text.Split(CChar(",")))
            ' A sorted dictionary makes the report rows come out ordered by key instead of in
            ' selection order.
            Dim BlkDic As New SortedDictionary(Of String, Int32)
            '-----------------------------------------------------------------------------
            Dim blockDb As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            ' One read-only transaction covers every insert in the selection and the later reads
            ' of the block records.
            Using tr As Teigha.DatabaseServices.Transaction = blockDb.TransactionManager.StartTransaction
                For Each Src As Long In ssList ' step thru selection cache
                    '-----------------------------------------------------------------------------Configure
                    Dim BlkID As Teigha.DatabaseServices.ObjectId = blockDb.GetObjectId(False, New Teigha.DatabaseServices.Handle(Src), 0)
                    Dim BlkIns As Teigha.DatabaseServices.BlockReference = CType(BlkID.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockReference)
                    Dim BlkRec As Teigha.DatabaseServices.BlockTableRecord = CType(tr.GetObject(BlkIns.BlockTableRecord, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockTableRecord)
                    Dim BlkNam As String = ""
                    '-----------------------------------------------------------------------------Dynamic or Anonymous
                    If BlkRec.IsDynamicBlock Or BlkRec.IsAnonymous Then
                        ' Names starting with "*U" belong to anonymous copies of a dynamic block.
                        ' Taking the name from DynamicBlockTableRecord counts all such copies
                        ' under the original block's name.
                        If BlkRec.Name.StartsWith("*U") Then
                            Dim BlkNamID As Teigha.DatabaseServices.ObjectId = BlkIns.DynamicBlockTableRecord
                            'Do not close, opened BTR was opened for read
                            Dim BtrDyn As Teigha.DatabaseServices.BlockTableRecord = CType(tr.GetObject(BlkNamID, Teigha.DatabaseServices.OpenMode.ForRead, False), Teigha.DatabaseServices.BlockTableRecord)
                            BlkNam = BtrDyn.Name
                        Else
                            BlkNam = BlkRec.Name
                        End If
                        ' Only dynamic or anonymous inserts reach this property check. Plain
                        ' blocks are keyed by their name alone.
                        If PrpLst.Count > 0 Then
                            Dim IDyIns As Teigha.DatabaseServices.DynamicBlockReferencePropertyCollection = BlkIns.DynamicBlockReferencePropertyCollection
                            For Each IDyPrp As Teigha.DatabaseServices.DynamicBlockReferenceProperty In IDyIns
                                Dim Match As Boolean = False
                                For Each Prp As String In PrpLst
                                    ' Properties are tested in collection order, and each one
                                    ' against the patterns in list order. A single pattern match
                                    ' is enough.
                                    If IDyPrp.PropertyName Like Prp Then
                                        Match = True
                                        Exit For
                                    End If
                                Next
                                ' Only the first matching property is appended before leaving the
                                ' loop. With patterns "Visibility*,Lookup*", a "Door" insert whose
                                ' "Visibility1" is "Open" is keyed "Door¦Open" and counted apart
                                ' from "Door¦Closed".
                                If Match Then BlkNam &= "¦" & IDyPrp.Value : Exit For
                            Next
                        End If
                    Else
                        BlkNam = BlkRec.Name
                    End If
                    '---------------------------------------Counts-----------------
                    If DotNetSupp.GenStrings.IsValid(BlkNam) Then
                        ' The first insert with a key adds it with 1, and each later one adds 1 to
                        ' that count.
                        If Not BlkDic.ContainsKey(BlkNam) Then
                            BlkDic.Add(BlkNam, 1)
                        Else
                            BlkDic(BlkNam) += 1
                        End If
                    End If
                Next
                '---------------------------------------Report-----------------
                PrcGrd.SuspendLayout()
                ' Clearing first makes each selection replace the report instead of adding to it.
                PrcGrd.Rows.Clear()
                Dim HavePrp As Boolean = False
                For Each BlkItm As KeyValuePair(Of String, Int32) In BlkDic
                    Dim BlkNam As String = BlkItm.Key
                    Dim BlkPrp As String = ""
                    ' Keys are split back on "¦" into name and property value. If the value itself
                    ' contains "¦", only the part before the next "¦" is shown.
                    If BlkNam.Contains("¦") Then
                        Dim Strs As New List(Of String)(BlkNam.Split(CChar("¦")))
                        BlkNam = Strs(0)
                        BlkPrp = Strs(1)
                        HavePrp = True
                    End If
                    ' Cells go in by position: count, block name, property value, then a
                    ' description looked up from the plain block name.
                    PrcGrd.Rows.Add(BlkItm.Value, BlkNam, BlkPrp, GenOther.BlockDescGetX(BlkNam))
                Next
                ' The property column is shown only if at least one listed key carried a property
                ' value.
                PrcGrd.Columns.Item("BlkPrp").Visible = HavePrp
                PrcGrd.ResumeLayout()
            End Using
        End If
        '------------------------------------------------------------------------Finish Up
        Me.Show()
    End Sub

End Class
