' Lets the user pick a DWG file, lists the UCS records it holds, shows the origin and axes of a
' single selected record, and copies the selected records into the active drawing. FilSel_Click
' loads the file into DatBas and fills UcsLst. The selection handler and Accept_Click both read
' from that same DatBas, so a file has to be loaded before they can find anything. Closing the
' form disposes DatBas.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices

Public Class DwgImpUCS
    ''' <summary>
    ''' Key passed to SupExtEditor.ShowHelp to choose which help entry opens.
    ''' </summary>
    Dim ObjKey As String = "DwgImpUcs"
    Dim DatBas As Teigha.DatabaseServices.Database 'the drawing to be imported from
    '******************
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' With no file loaded there is nothing to copy, so the form just closes.
        If DatBas Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        Using Trans As Teigha.DatabaseServices.Transaction = DatBas.TransactionManager.StartTransaction
            Dim ActDwg As Teigha.DatabaseServices.UcsTable = DatBas.UcsTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
            Dim TblRcdIds As New ObjectIdCollection
            For J As Integer = 0 To UcsLst.Items.Count - 1 Step 1
                If UcsLst.GetSelected(J) Then
                    Dim UcsNam As String = CStr(UcsLst.Items(J))
                    ' The record is looked up in the source UCS table by the name shown in the
                    ' list.
                    Dim TblRcd As Teigha.DatabaseServices.UcsTableRecord = Trans.GetObject(ActDwg.Item(UcsNam), Teigha.DatabaseServices.OpenMode.ForRead)
                    TblRcdIds.Add(TblRcd.ObjectId)
                End If
            Next
            Dim IdMap As New IdMapping
            Dim SnyDwg As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            ' Same-named UCS records already in the active drawing are overwritten (Replace), and
            ' the False argument does not defer ID translation.
            DatBas.WblockCloneObjects(TblRcdIds, SnyDwg.UcsTableId, IdMap, Teigha.DatabaseServices.DuplicateRecordCloning.Replace, False)
            ' Nothing in the source is modified, and the transaction is ended by committing.
            Trans.Commit()
        End Using
        Me.Close()
    End Sub
    '******************
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub DwgImportUCS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Releases the side database and its hold on the file when the form closes, whichever
        ' button closed it.
        If Not DatBas Is Nothing Then DatBas.Dispose()
    End Sub
    '******************
    Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSel.Click
        Using FilDia As OpenFileDialog = New OpenFileDialog
            FilDia.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilDia.Title = "Select Drawing File"
            Dim DiaRes As DialogResult = FilDia.ShowDialog()
            If DiaRes = Windows.Forms.DialogResult.OK Then
                ' Clears the old entries so the list only shows UCS names from the newly chosen
                ' file.
                UcsLst.Items.Clear()
                PrcFil.Text = FilDia.FileName
                ' Any earlier file's database is disposed before it is replaced, so each pick
                ' holds only one file open.
                If DatBas IsNot Nothing Then DatBas.Dispose()
                ' The database is created empty, with no default drawing, so ReadDwgFile fills it
                ' from the chosen file.
                DatBas = New Database(False, False)
                ' FileShare.ReadWrite allows the file to be read even while another program has it
                ' open.
                DatBas.ReadDwgFile(FilDia.FileName, System.IO.FileShare.ReadWrite, False, Nothing)
                Using Trans As Teigha.DatabaseServices.Transaction = DatBas.TransactionManager.StartTransaction
                    Dim ActId As ObjectId = DatBas.UcsTableId
                    Dim ActDwg As Teigha.DatabaseServices.UcsTable = ActId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                    For Each ObjId As ObjectId In ActDwg
                        Dim Tblobj As Teigha.DatabaseServices.UcsTableRecord = Trans.GetObject(ObjId, Teigha.DatabaseServices.OpenMode.ForRead)
                        UcsLst.Items.Add(Tblobj.Name)
                    Next
                End Using
            End If
        End Using
    End Sub
    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub
    Private Sub UcsLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles UcsLst.SelectedIndexChanged
        ' The coordinates are shown only when exactly one name is selected. Zero or several
        ' selected names show "varies".
        If UcsLst.SelectedItems.Count = 1 Then
            Using Trans As Teigha.DatabaseServices.Transaction = DatBas.TransactionManager.StartTransaction
                Dim ActDwg As Teigha.DatabaseServices.UcsTable = DatBas.UcsTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                ' With a single selection, UcsLst.Text is that item's name and is used as the
                ' table key.
                Dim ActTRc As Teigha.DatabaseServices.UcsTableRecord = Trans.GetObject(ActDwg(UcsLst.Text), Teigha.DatabaseServices.OpenMode.ForRead)
                OrgHor.Text = ActTRc.Origin.X.ToString
                OrgVer.Text = ActTRc.Origin.Y.ToString
                OrgElv.Text = ActTRc.Origin.Z.ToString
                XaxHor.Text = ActTRc.XAxis.X.ToString
                XaxVer.Text = ActTRc.XAxis.Y.ToString
                XaxElv.Text = ActTRc.XAxis.Z.ToString
                YaxHor.Text = ActTRc.YAxis.X.ToString
                YaxVer.Text = ActTRc.YAxis.Y.ToString
                YaxElv.Text = ActTRc.YAxis.Z.ToString
            End Using
        Else
            OrgHor.Text = "varies"
            OrgVer.Text = "varies"
            OrgElv.Text = "varies"
            XaxHor.Text = "varies"
            XaxVer.Text = "varies"
            XaxElv.Text = "varies"
            YaxHor.Text = "varies"
            YaxVer.Text = "varies"
            YaxElv.Text = "varies"
        End If
    End Sub

End Class
