Imports System.IO
Imports Teigha.DatabaseServices

''' <summary>
''' Compares several drawings with the first one listed: the layers, blocks, layouts, line types
''' and text styles that each lacks ("Not Found") or adds ("Added"), one grid row per name.
''' </summary>
Public Class DwgCompMulti

    ''' <summary>
    ''' Key passed to the help lookup for this tool.
    ''' </summary>
    Private ObjKey As String = "DwgCmpMul"

    ''' <summary>
    ''' The first listed drawing is the base. Each later drawing is read and compared with it,
    ''' category by category. A base name missing from the other drawing gives a "Not Found" row,
    ''' and a name found only in the other drawing gives an "Added" row. Names match without regard
    ''' to case: a base with layers 0 and A against a drawing with 0, a and B yields a single row, B
    ''' Added.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ResGrd.Rows.Clear()
        If FilLst.Items.Count < 2 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select At Least Two Drawings To Compare!", True)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim BasNam As String = CStr(FilLst.Items(0))
        Dim BasLst As Dictionary(Of String, List(Of String)) = ReadNames(BasNam)
        For Idx As Integer = 1 To FilLst.Items.Count - 1
            Dim FilNam As String = CStr(FilLst.Items(Idx))
            Dim CmpLst As Dictionary(Of String, List(Of String))
            Try
                CmpLst = ReadNames(FilNam)
            Catch ex As Exception
                ' A drawing that cannot be read gets one row carrying the error message, and the
                ' comparison moves on to the next file.
                ResGrd.Rows.Add(Path.GetFileName(FilNam), "", "", "Not Read: " & ex.Message)
                Continue For
            End Try
            ' Both dictionaries come from ReadNames with the same five keys, so CmpLst(CatNam)
            ' finds a list for every base category.
            For Each CatNam As String In BasLst.Keys
                For Each ObjNam As String In BasLst(CatNam)
                    If Not CmpLst(CatNam).Contains(ObjNam, StringComparer.OrdinalIgnoreCase) Then ResGrd.Rows.Add(Path.GetFileName(FilNam), CatNam, ObjNam, "Not Found")
                Next
                For Each ObjNam As String In CmpLst(CatNam)
                    If Not BasLst(CatNam).Contains(ObjNam, StringComparer.OrdinalIgnoreCase) Then ResGrd.Rows.Add(Path.GetFileName(FilNam), CatNam, ObjNam, "Added")
                Next
            Next
        Next
        Cursor = Cursors.Default
        ' The echoed count is the number of grid rows, so "Not Read" rows are counted along with
        ' differences.
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> " & ResGrd.Rows.Count.ToString & " Difference(s) Found!", True)
    End Sub

    ''' <summary>The names of the drawing's layers, blocks, layouts, line types and text styles, by category.</summary>
    Private Function ReadNames(FilNam As String) As Dictionary(Of String, List(Of String))
        ' Every category key is created before the file is read, so a table with no entries still
        ' gives an empty list rather than a missing key.
        Dim NamLst As New Dictionary(Of String, List(Of String))
        For Each CatNam As String In {"Layers", "Blocks", "Layouts", "Linetypes", "TextStyles"}
            NamLst.Add(CatNam, New List(Of String))
        Next
        ' The database is built empty and without a document, then filled from the file. Disposing
        ' it at End Using releases the file.
        Using DwgDbs As New Database(False, True)
            DwgDbs.ReadDwgFile(FilNam, FileShare.ReadWrite, False, "")
            Using TraDbs As Transaction = DwgDbs.TransactionManager.StartTransaction
                For Each TblId As ObjectId In CType(TraDbs.GetObject(DwgDbs.LayerTableId, OpenMode.ForRead), LayerTable)
                    NamLst("Layers").Add(CType(TraDbs.GetObject(TblId, OpenMode.ForRead), LayerTableRecord).Name)
                Next
                For Each TblId As ObjectId In CType(TraDbs.GetObject(DwgDbs.BlockTableId, OpenMode.ForRead), BlockTable)
                    Dim BlkRec As BlockTableRecord = TraDbs.GetObject(TblId, OpenMode.ForRead)
                    ' Layout block records go under Layouts by their layout name, not their block
                    ' name. Anonymous and dependent blocks are skipped, so only the drawing's own
                    ' named blocks are compared.
                    If BlkRec.IsLayout Then
                        NamLst("Layouts").Add(CType(TraDbs.GetObject(BlkRec.LayoutId, OpenMode.ForRead), Layout).LayoutName)
                    ElseIf Not BlkRec.IsAnonymous AndAlso Not BlkRec.IsDependent Then
                        NamLst("Blocks").Add(BlkRec.Name)
                    End If
                Next
                For Each TblId As ObjectId In CType(TraDbs.GetObject(DwgDbs.LinetypeTableId, OpenMode.ForRead), LinetypeTable)
                    NamLst("Linetypes").Add(CType(TraDbs.GetObject(TblId, OpenMode.ForRead), LinetypeTableRecord).Name)
                Next
                For Each TblId As ObjectId In CType(TraDbs.GetObject(DwgDbs.TextStyleTableId, OpenMode.ForRead), TextStyleTable)
                    NamLst("TextStyles").Add(CType(TraDbs.GetObject(TblId, OpenMode.ForRead), TextStyleTableRecord).Name)
                Next
                TraDbs.Commit()
            End Using
        End Using
        Return NamLst
    End Function

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A path already in the list, compared as an exact string, is not added again. The order of
    ''' adding decides which file becomes the base.
    ''' </summary>
    Private Sub FilAdd_Click(sender As Object, e As EventArgs) Handles FilAdd.Click
        Using FilDia As New OpenFileDialog
            FilDia.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilDia.Title = "Select Drawing Files"
            FilDia.Multiselect = True
            If FilDia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                For Each FilNam As String In FilDia.FileNames
                    If Not FilLst.Items.Contains(FilNam) Then FilLst.Items.Add(FilNam)
                Next
            End If
        End Using
    End Sub

    Private Sub FilRem_Click(sender As Object, e As EventArgs) Handles FilRem.Click
        ' Items are removed from the highest selected index down, so each removal leaves the
        ' indices still to be removed unchanged.
        For Idx As Integer = FilLst.SelectedIndices.Count - 1 To 0 Step -1
            FilLst.Items.RemoveAt(FilLst.SelectedIndices(Idx))
        Next
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

End Class
