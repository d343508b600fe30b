' Lets the user pick an external drawing, lists the named views in it that can land in the active
' drawing, shows the details of one selected view, and copies the chosen views into the active
' drawing. FilSel_Click reads the file into the side database DatBas. That database stays open and
' is shared by the list, detail and import handlers until another file is picked or the form
' closes. Accept_Click links each view's source layout to the layout of the same name in the
' active drawing before cloning, so imported views refer to layouts that already exist there.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports System.IO
Public Class DwgImpView
    Dim ObjKey As String = "DwgImpVue"
    ''' <summary>
    ''' Side database read from the chosen file; Nothing until a file has been picked, in which case
    ''' Accept only closes the form.
    ''' </summary>
    Dim DatBas As Database
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        If DatBas Is Nothing Then
            Close()
            Exit Sub
        End If
        Using Trn As Transaction = DatBas.TransactionManager.StartTransaction
            ' Pre-seeded id map: each source layout id paired with the matching active-drawing
            ' layout id, so WblockCloneObjects points a cloned view's layout reference at that
            ' existing layout.
            Dim AdrTbl As New IdMapping
            Dim VueTyp As ViewTable = DatBas.ViewTableId.GetObject(OpenMode.ForRead)
            Dim VueCol As New ObjectIdCollection

            Dim ActDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            For Lp1 As Integer = 0 To VueLst.Items.Count - 1 Step 1
                If VueLst.GetSelected(Lp1) = True Then
                    Dim VueNam As String = VueLst.Items(Lp1)
                    Dim VueRcd As ViewTableRecord = Trn.GetObject(VueTyp(VueNam), OpenMode.ForRead)
                    ' Views with no valid layout reference get no map entry and are cloned as they
                    ' are.
                    If VueRcd.Layout.IsValid Then
                        Dim MsrLay As Layout = Trn.GetObject(VueRcd.Layout, OpenMode.ForRead)
                        Using TrnAct As Transaction = ActDbs.TransactionManager.StartTransaction, BlkTbl As BlockTable = TrnAct.GetObject(ActDbs.BlockTableId, OpenMode.ForRead)
                            For Each Id As ObjectId In BlkTbl
                                Dim BlkTfr As BlockTableRecord = TrnAct.GetObject(Id, OpenMode.ForRead)
                                If BlkTfr.IsLayout Then
                                    Dim ClhLay As Layout = TrnAct.GetObject(BlkTfr.LayoutId, OpenMode.ForRead)
                                    ' Case-insensitive match, so a source layout "Layout1" pairs
                                    ' with an active layout "LAYOUT1".
                                    If ClhLay.LayoutName.ToUpper = MsrLay.LayoutName.ToUpper Then
                                        AdrTbl.Add(New IdPair(MsrLay.Id,
                                                              ClhLay.Id, False, False, False))
                                    End If
                                End If
                            Next
                        End Using
                    End If
                    VueCol.Add(VueRcd.ObjectId)
                End If
            Next
            ' Replace means a view of the same name already in the active drawing is overwritten
            ' by the imported one.
            DatBas.WblockCloneObjects(VueCol, ActDbs.ViewTableId, AdrTbl, DuplicateRecordCloning.Replace, False)
            Trn.Commit()
        End Using
        Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path (Accept, Cancel or window close), so the side database is
        ' released only here or when another file replaces it.
        If DatBas IsNot Nothing Then DatBas.Dispose()
    End Sub

    Private Sub FilSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilSel.Click
        Using FilDlg As New OpenFileDialog
            FilDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilDlg.Title = "Select Drawing File"
            If FilDlg.ShowDialog = DialogResult.OK Then
                VueLst.Items.Clear()
                PrcFil.Text = FilDlg.FileName
                Cursor = Cursors.WaitCursor
                Dim LayLst As New List(Of String)
                ' Layout names of the active drawing, collected first so the view list can be
                ' filtered against them.
                Using Trn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    LayLst.AddRange(SupExtEditor.LayoutList(SupExtEditor.ActEdt).ToArray)
                    Trn.Commit()
                End Using

                ' The previous side database is disposed before the new one is read, so only one
                ' file is held open at a time.
                If DatBas IsNot Nothing Then DatBas.Dispose()
                DatBas = New Database(False, False)
                ' FileShare.ReadWrite lets the file be read even while another process has it open
                ' for writing.
                DatBas.ReadDwgFile(FilDlg.FileName, FileShare.ReadWrite, False, Nothing)
                Using Trn As Transaction = DatBas.TransactionManager.StartTransaction
                    Dim VueTbl As ViewTable = DatBas.ViewTableId.GetObject(OpenMode.ForRead)
                    For Each VuTb As ObjectId In VueTbl
                        ' Views without a valid layout default to listed; a layout view is listed
                        ' only if its layout name is in LayLst, and Contains is case-sensitive,
                        ' unlike the match in Accept_Click.
                        Dim InLay As Boolean = True
                        Dim VueRcd As ViewTableRecord = Trn.GetObject(VuTb, OpenMode.ForRead)
                        If VueRcd.Layout.IsValid Then
                            Dim PrbLay As Layout = Trn.GetObject(VueRcd.Layout, OpenMode.ForRead)
                            InLay = LayLst.Contains(PrbLay.LayoutName)
                        End If
                        If InLay Then
                            VueLst.Items.Add(VueRcd.Name)
                        End If
                    Next
                End Using
                Cursor = Cursors.Default
            End If
        End Using
    End Sub

    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub VueLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VueLst.SelectedIndexChanged
        ' VueLst.Text yields the name of the one selected item; zero or several selections fall to
        ' the "varies" branch.
        If VueLst.SelectedItems.Count = 1 Then
            ' DatBas is used without a Nothing check, so this relies on the list only holding
            ' items after a file has been loaded.
            Using Trn As Transaction = DatBas.TransactionManager.StartTransaction
                Dim VueTyp As ViewTable = DatBas.ViewTableId.GetObject(OpenMode.ForRead)
                Dim VueRcd As ViewTableRecord = Trn.GetObject(VueTyp(VueLst.Text), OpenMode.ForRead)
                ' Any failure while reading the thumbnail is swallowed and the previous preview
                ' image stays on screen.
                Try
                    PrvImg.Image = VueRcd.Thumbnail
                Catch ex As System.Exception
                End Try
                VueHgt.Text = VueRcd.Height.ToString
                VueWid.Text = VueRcd.Width.ToString
                CenHor.Text = VueRcd.CenterPoint.X.ToString
                CenVer.Text = VueRcd.CenterPoint.Y.ToString
                DirHor.Text = VueRcd.ViewDirection.X.ToString
                DirVer.Text = VueRcd.ViewDirection.Y.ToString
                DirElv.Text = VueRcd.ViewDirection.Z.ToString
                TarHor.Text = VueRcd.Target.X.ToString
                TarVer.Text = VueRcd.Target.Y.ToString
                TarElv.Text = VueRcd.Target.Z.ToString
            End Using
        Else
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
    End Sub

End Class
