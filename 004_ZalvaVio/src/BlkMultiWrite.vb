' Lists the active drawing's named blocks in a dialog and writes each checked block to its own
' .dwg file in a chosen folder. On load it restores the folder and the BakFil checkbox from the
' registry under ObjKey, fills BlkLst from the block table and checks every entry. Closing the
' form saves both values back. Accept builds one path per checked name and writes the files inside
' a single transaction, echoes the elapsed time and closes the dialog.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Windows.Forms.DialogResult
Imports DotNetSupp
Imports ZalvaVio.AppSupport
Public Class BlkMultiWrite
    ''' <summary>
    ''' Registry subkey for this dialog's settings, also used as the help topic name.
    ''' </summary>
    Private ObjKey As String = "BlkMulWrt"
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' Guarantees a trailing separator for the path built below, e.g. "C:\Blocks" and "Door"
        ' give "C:\Blocks\Door.dwg".
        If FolNam.Text.EndsWith("\") = False Then
            FolNam.Text &= "\"
        End If
        If BlkLst.CheckedItems.Count > 0 Then
            Dim PrcBeg As Date = Now
            EchoString(ActEdt, "DS> Processing Blocks ... ", False)
            GenSystem.DoEvents()
            Dim PrcDwg As Database = Application.DocumentManager.MdiActiveDocument.Database
            ' A single transaction is shared by all blocks, each opened for read only.
            Using Trans As Transaction = PrcDwg.TransactionManager.StartTransaction
                For Each ChkItm As String In BlkLst.CheckedItems
                    Dim PrcFil As String = FolNam.Text & ChkItm & ".dwg"
                    Dim BlkTbl As BlockTable = DirectCast(PrcDwg.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                    ' The names were collected at load time, so a block renamed or purged since
                    ' then makes Item throw.
                    Dim BlkRec As BlockTableRecord = DirectCast(BlkTbl.Item(ChkItm).GetObject(OpenMode.ForRead), BlockTableRecord)
                    BlkRec.WriteToFile(PrcFil, True)
                Next
            End Using
            ' The elapsed time is shown with four decimals, e.g. 1.23456 s becomes "1.2346
            ' Seconds".
            EchoString(ActEdt, "DS> Processing Blocks ... " & Now.Subtract(PrcBeg).TotalSeconds.ToString("0.0000 Seconds"), True)
            GenSystem.DoEvents()
            Me.Close()
        Else
            MsgBox("No Items Selected", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    Private Sub FolSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolSel.Click
        Using FolDlg As New System.Windows.Forms.FolderBrowserDialog()
            FolDlg.Description = "Select Folder"
            FolDlg.ShowNewFolderButton = False
            ' Preselects the current folder only when the text box holds a usable string.
            If GenStrings.IsValid(FolNam.Text) Then
                FolDlg.SelectedPath = FolNam.Text
            End If
            ' Cancelling leaves FolNam unchanged.
            Select Case FolDlg.ShowDialog
                Case System.Windows.Forms.DialogResult.OK
                    FolNam.Text = FolDlg.SelectedPath
                Case Else
            End Select
        End Using
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' These values are read back by MainForm_Load the next time the dialog opens.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FolNam", FolNam.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BakFil", BakFil.Checked)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) Then
            GenForms.SetDark(Me, AppUseBlu)
        End If
        Dim LocDwg As String = Application.GetSystemVariable("DWGPREFIX")
        ' Falls back to the current drawing's folder when no folder has been stored.
        FolNam.Text = CType(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FolNam", LocDwg), String)
        BakFil.Checked = CType(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BakFil", True), Boolean)
        Dim PrcDwg As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using acTrans As Transaction = PrcDwg.TransactionManager.StartTransaction
            Dim BlkTbl As BlockTable = DirectCast(PrcDwg.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
            For Each BlkTblId As ObjectId In BlkTbl
                Dim BlkTblRec As BlockTableRecord = DirectCast(acTrans.GetObject(BlkTblId, OpenMode.ForRead), BlockTableRecord)
                ' Holding Shift while the dialog opens also lists dependent and layout blocks.
                If My.Computer.Keyboard.ShiftKeyDown = False Then
                    If BlkTblRec.IsDependent = True Then Continue For
                    If BlkTblRec.IsLayout = True Then Continue For
                End If
                ' Names starting with "*" are always skipped, whether or not Shift is held.
                If BlkTblRec.Name.StartsWith("*") = True Then Continue For
                BlkLst.Items.Add(BlkTblRec.Name)
            Next
        End Using
        ' Every listed block starts checked, so Accept exports all of them unless the user
        ' unchecks some.
        SelAll.PerformClick()
    End Sub

    Private Sub SelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelAll.Click
        For I As Integer = 0 To BlkLst.Items.Count - 1
            BlkLst.SetItemChecked(I, True)
        Next
    End Sub

    Private Sub SelNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelNon.Click
        For I As Integer = 0 To BlkLst.Items.Count - 1
            BlkLst.SetItemChecked(I, False)
        Next
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ActEdt.ShowHelp(ObjKey)
    End Sub

End Class
