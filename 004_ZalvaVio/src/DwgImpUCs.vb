' Lets the user pick a drawing file, lists the named user coordinate systems stored in it, and
' copies the chosen ones into the drawing active in AutoCAD. Choosing a file reads it into a
' separate database held in DatBas. The list, the detail fields and the import all read from that
' database until another file is chosen or the form closes. Accept clones the selected records
' into the active drawing's UCS table.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.IO

Public Class DwgImpUCS
    Private ObjKey As String = "DwgImpUcs"
    ''' <summary>
    ''' Read from the chosen file rather than opened as a document; it is replaced on each new file
    ''' and disposed when the form closes.
    ''' </summary>
    Private DatBas As Database
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        If DatBas Is Nothing Then Exit Sub
        Using PacTrns As Transaction = DatBas.TransactionManager.StartTransaction

        Dim SrcUcst As UcsTable = DatBas.UcsTableId.GetObject(OpenMode.ForRead)
        Dim IdsFnd As New ObjectIdCollection(), Idx As Integer = 0
        ' The list holds names taken from this same database's UCS table, so each selected name
        ' should resolve in SrcUcst.
        For Idx = 0 To UcsLst.Items.Count - 1 Step 1
            If UcsLst.GetSelected(Idx) Then
                Dim UcsNam As String = UcsLst.Items(Idx)
                Dim SrcUcs As UcsTableRecord = PacTrns.GetObject(SrcUcst(UcsNam), OpenMode.ForRead)
                IdsFnd.Add(SrcUcs.ObjectId)
            End If
        Next
        Dim DatBse As Database = Application.DocumentManager.MdiActiveDocument.Database
        ' Copies the records across databases into the active drawing's UCS table; Replace means a
        ' same-named UCS already there is overwritten.
        DatBas.WblockCloneObjects(IdsFnd, DatBse.UcsTableId, New Autodesk.AutoCAD.DatabaseServices.IdMapping(), _
        DuplicateRecordCloning.Replace, False)
        PacTrns.Commit()
        End Using
        Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Releases the side database and the file it read, whether the form closes through Accept,
    ''' Cancel or otherwise.
    ''' </summary>
    Private Sub DwgImportUCS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If DatBas IsNot Nothing Then
            DatBas.Dispose()
        End If
    End Sub

    Private Sub FilSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilSel.Click
        Using PrtDlg As New OpenFileDialog
            PrtDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            PrtDlg.Title = "Select Drawing File"
            If PrtDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                UcsLst.Items.Clear()
                PrcFil.Text = PrtDlg.FileName()
                ' The earlier file's database is disposed before the next one replaces it.
                If DatBas IsNot Nothing Then DatBas.Dispose()
                ' An empty database with no document, then filled from the file.
                DatBas = New Database(False, False)
                DatBas.ReadDwgFile(PrtDlg.FileName, FileShare.ReadWrite, False, Nothing)
                Using Trnsct As Transaction = DatBas.TransactionManager.StartTransaction
                    Dim UcsTabId As ObjectId = DatBas.UcsTableId
                    Dim UcsTab As UcsTable = UcsTabId.GetObject(OpenMode.ForRead)
                    For Each Thing As ObjectId In UcsTab
                        Dim UcsRcd As UcsTableRecord = Trnsct.GetObject(Thing, OpenMode.ForRead)
                        UcsLst.Items.Add(UcsRcd.Name)
                    Next

                End Using
            End If
        End Using
    End Sub

    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub

    Private Sub UcsLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles UcsLst.SelectedIndexChanged
        ' Exactly one selection shows its values; none or several show "varies".
        If UcsLst.SelectedItems.Count = 1 Then
            Using PacTrans As Transaction = DatBas.TransactionManager.StartTransaction()
                Dim UcsTb As UcsTable = DatBas.UcsTableId.GetObject(OpenMode.ForRead)
                Dim UcsRcd As UcsTableRecord = PacTrans.GetObject(UcsTb(UcsLst.Text), OpenMode.ForRead)
                OrgHor.Text = UcsRcd.Origin.X.ToString
                OrgVer.Text = UcsRcd.Origin.Y.ToString
                OrgElv.Text = UcsRcd.Origin.Z.ToString
                XaxHor.Text = UcsRcd.XAxis.X.ToString
                XaxVer.Text = UcsRcd.XAxis.Y.ToString
                XaxElv.Text = UcsRcd.XAxis.Z.ToString
                YaxHor.Text = UcsRcd.YAxis.X.ToString
                YaxVer.Text = UcsRcd.YAxis.Y.ToString
                YaxElv.Text = UcsRcd.YAxis.Z.ToString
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
