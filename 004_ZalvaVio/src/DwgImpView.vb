' Imports named views from another drawing into the active one. Choosing a file reads it into a
' side database kept in DatBas and lists its views, then picking one view shows its thumbnail and
' geometry. Accept clones the selected views into the active drawing's view table, first mapping
' each view's layout to the active drawing's same-named layout. The side database stays open
' between these handlers and is disposed on close or when another file is read.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.IO

Public Class DwgImpView
    '
    Private ObjKey As String = "DwgImpVue"
    ''' <summary>
    ''' Side database read from the chosen file, not tied to any open document; it is Nothing until
    ''' a file is read.
    ''' </summary>
    Private DatBas As Database
    '
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        '
        If DatBas Is Nothing Then Exit Sub
        Using Trans As Transaction = DatBas.TransactionManager.StartTransaction
            '
            ' Set up lists
            '
            Dim LayIdMap As New IdMapping
            Dim TblVues As ViewTable = DatBas.ViewTableId.GetObject(OpenMode.ForRead)
            Dim VueIds As New ObjectIdCollection
            ' The target of the clone is the drawing open in the editor.
            Dim DatCrt As Database = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            '
            ' Fill ID Map
            '
            For Rws As Integer = 0 To VueLst.Items.Count - 1
                '
                If VueLst.GetSelected(Rws) Then
                    '
                    Dim VueTxt As String = VueLst.Items(Rws)
                    Dim RecVue As ViewTableRecord = Trans.GetObject(TblVues(VueTxt), OpenMode.ForRead)
                    ' Only views bound to a layout need their layout reference translated; model
                    ' views skip the mapping.
                    If RecVue.Layout.IsValid Then
                        Dim LayOrg As Layout = Trans.GetObject(RecVue.Layout, OpenMode.ForRead)
                        Using TrnCrt As Transaction = DatCrt.TransactionManager.StartTransaction, TblBlk As BlockTable = TrnCrt.GetObject(DatCrt.BlockTableId, OpenMode.ForRead)
                            For Each BlkId As ObjectId In TblBlk
                                Dim BlkRec As BlockTableRecord = TrnCrt.GetObject(BlkId, OpenMode.ForRead)
                                If BlkRec.IsLayout Then
                                    Dim LayDst As Layout = TrnCrt.GetObject(BlkRec.LayoutId, OpenMode.ForRead)
                                    ' Comparison ignores case, so source "Layout1" and target
                                    ' "LAYOUT1" both become "LAYOUT1" and are paired.
                                    If LayDst.LayoutName.ToUpper = LayOrg.LayoutName.ToUpper Then
                                        ' Pre-seeding the map sends the view's layout reference to
                                        ' the existing target layout during the deep clone rather
                                        ' than leaving it unresolved.
                                        LayIdMap.Add(New IdPair(LayOrg.Id, LayDst.Id, False, False, False))
                                    End If
                                End If
                            Next
                        End Using
                    End If
                    ' Every selected view is queued, whether or not a layout pair was found; the
                    ' clone then replaces same-named views in the target.
                    VueIds.Add(RecVue.ObjectId)
                End If
            Next
            '
            ' Import views and layouts into target database
            '
            DatBas.WblockCloneObjects(VueIds, DatCrt.ViewTableId, LayIdMap, DuplicateRecordCloning.Replace, False)
            '
            Trans.Commit()
            '
        End Using
        ' Closing also disposes the side database through the FormClosing handler.
        Me.Close()
    End Sub
    '
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    '
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If DatBas IsNot Nothing Then
            ' Releases the file read into the side database.
            DatBas.Dispose()
        End If
    End Sub
    '
    Private Sub FilSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilSel.Click
        '
        Using FilDlg As New OpenFileDialog
            FilDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilDlg.Title = "Select Drawing File"
            If FilDlg.ShowDialog = DialogResult.OK Then
                VueLst.Items.Clear()
                PrcFil.Text = FilDlg.FileName
                Me.Cursor = Cursors.WaitCursor
                Dim CrtLst As New Collections.Generic.List(Of String)
                ' The active database's layout names are read inside its own transaction before
                ' the source file is opened.
                Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    CrtLst.AddRange(SupExtEditor.LayoutList(SupExtEditor.ActEdt).ToArray)
                    Trans.Commit()
                End Using
                ' Reading a new file first releases the previous side database so only one stays
                ' open.
                If DatBas IsNot Nothing Then DatBas.Dispose()
                ' The database is built empty, without default contents, and ReadDwgFile fills it;
                ' FileShare.ReadWrite lets the file stay open elsewhere.
                DatBas = New Database(False, False)
                DatBas.ReadDwgFile(FilDlg.FileName, FileShare.ReadWrite, False, Nothing)
                Using Trans As Transaction = DatBas.TransactionManager.StartTransaction
                    Dim VueTbl As ViewTable = DatBas.ViewTableId.GetObject(OpenMode.ForRead)
                    For Each VueId As ObjectId In VueTbl
                        Dim VueInc As Boolean = True
                        Dim VueRec As ViewTableRecord = Trans.GetObject(VueId, OpenMode.ForRead)
                        If VueRec.Layout.IsValid Then
                            Dim LayRec As Layout = Trans.GetObject(VueRec.Layout, OpenMode.ForRead)
                            ' A view on a layout is listed only if that layout name appears in the
                            ' active drawing's list, matched with List.Contains, which is
                            ' case-sensitive; views without a layout are always listed.
                            VueInc = CrtLst.Contains(LayRec.LayoutName)
                        End If
                        If VueInc Then
                            VueLst.Items.Add(VueRec.Name)
                        End If
                    Next
                End Using
                Me.Cursor = Cursors.Default
            End If
        End Using
    End Sub
    '
    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
        ' Help for this dialog is looked up by ObjKey.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, Me.ObjKey)
    End Sub
    '
    Private Sub VueLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VueLst.SelectedIndexChanged
        ' With exactly one item selected, VueLst.Text is that view's name, which indexes the view
        ' table.
        If VueLst.SelectedItems.Count = 1 Then
            Using Trans As Transaction = DatBas.TransactionManager.StartTransaction
                Dim TblVue As ViewTable = DatBas.ViewTableId.GetObject(OpenMode.ForRead)
                Dim RecVue As ViewTableRecord = Trans.GetObject(TblVue(VueLst.Text), OpenMode.ForRead)
                '
                Try
                    ' Any failure reading the thumbnail is swallowed, leaving the previous image
                    ' in place.
                    PrvImg.Image = RecVue.Thumbnail
                Catch ex As Exception

                End Try
                '
                VueHgt.Text = RecVue.Height.ToString
                VueWid.Text = RecVue.Width.ToString
                CenHor.Text = RecVue.CenterPoint.X.ToString
                CenVer.Text = RecVue.CenterPoint.Y.ToString
                DirHor.Text = RecVue.ViewDirection.X.ToString
                DirVer.Text = RecVue.ViewDirection.Y.ToString
                DirElv.Text = RecVue.ViewDirection.Z.ToString
                TarHor.Text = RecVue.Target.X.ToString
                TarVer.Text = RecVue.Target.Y.ToString
                TarElv.Text = RecVue.Target.Z.ToString
            End Using
        Else
            ' With zero or several views selected there is no single value to show, so every field
            ' reads "varies".
            PrvImg.Image = Nothing
            VueHgt.Text = "varies"
            VueWid.Text = "varies"
            CenHor.Text = "varies"
            CenVer.Text = "varies"
            DirHor.Text = "varies"
            DirVer.Text = "varies"
            DirElv.Text = "varies"
            TarHor.Text = "varies"
            TarVer.Text = "varies"
            TarElv.Text = "varies"
        End If
        '
    End Sub
End Class
