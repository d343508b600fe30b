' Lists the active drawing's named blocks so the user can tick some, then writes each ticked block
' to its own .dwg file in a chosen folder. On load, the list is filled from the block table, and
' the folder and backup option are restored from the registry. Closing the form saves both
' settings again. Accept turns the folder text plus each block name into a file path, optionally
' backs up that path, writes the block, and reports the elapsed time.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports DotNetSupp

Public Class BlkMultiWrite
    ''' <summary>
    ''' Serves both as the registry subkey for this form's settings and as the help key passed to
    ''' ShowHelp.
    ''' </summary>
    Private ObjKey As String = "BlkMulWrt"
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' The trailing backslash keeps the path join below valid, e.g. "C:\Out" and block "Door"
        ' give "C:\Out\Door.dwg".
        If Not FolNam.Text.EndsWith("\") Then FolNam.Text &= "\"
        If BlkLst.CheckedItems.Count > 0 Then
            Dim dteF As Date = Now
            EchoString(ActEdt, "DS> Processing Blocks ... ", False)
            GenSystem.DoEvents()
            Dim objDoc As Bricscad.ApplicationServices.Document = Application.DocumentManager.MdiActiveDocument
            Dim objDbs As Database = objDoc.Database
            Using objTrn As Transaction = objDbs.TransactionManager.StartTransaction
                For Each ObjRec As String In BlkLst.CheckedItems
                    Dim strFil As String = FolNam.Text & ObjRec & ".dwg"
                    Dim objTbl As ObjectId = objDbs.BlockTableId
                    ' Looks up the record by the name shown in the list, so the names must match
                    ' the block table entries gathered at load.
                    Dim objBlk As BlockTableRecord = CType(objTbl.GetObject(OpenMode.ForRead), BlockTable)(ObjRec).GetObject(OpenMode.ForRead)
                    ' The backup is taken before the block is written to the same path.
                    If BakFil.Checked Then GenSystem.BackupFile(strFil, True)
                    SupExtBlockRec.WriteToFile(objBlk, strFil, True)
                Next
            End Using
            ' Repeats the progress message with the elapsed time, e.g. 1.5 seconds prints "1.5000
            ' Seconds".
            EchoString(ActEdt, "DS> Processing Blocks ... " & Now.Subtract(dteF).TotalSeconds().ToString("0.0000 Seconds"), True) ' Overstrike Last Echo
            GenSystem.DoEvents()
            Close()
        Else
            ' With nothing ticked, no file is written and the form stays open.
            MsgBox("No Items Selected", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub
    Private Sub FolSel_Click(sender As Object, e As EventArgs) Handles FolSel.Click
        Using objId As New FolderBrowserDialog()
            objId.Description = "Select Folder"
            objId.ShowNewFolderButton = False
            ' Browsing starts from the current folder text only when it holds a valid value.
            If GenStrings.IsValid(FolNam.Text) Then
                objId.SelectedPath = FolNam.Text
            End If
            If objId.ShowDialog() = DialogResult.OK Then
                FolNam.Text = objId.SelectedPath
            End If
        End Using
    End Sub
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FolNam", FolNam.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BakFil", BakFil.Checked)
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) Then GenForms.SetDark(Me, AppUseBlu)
        Dim strPfx As String = CStr(Application.GetSystemVariable("DWGPREFIX"))
        ' DWGPREFIX, the drawing's folder, is the default when no folder was saved.
        FolNam.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FolNam", strPfx))
        BakFil.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BakFil", True))
        Dim objDoc As Bricscad.ApplicationServices.Document = Application.DocumentManager.MdiActiveDocument
        Dim objDbs As Database = objDoc.Database
        Using objTrn As Transaction = objDbs.TransactionManager.StartTransaction
            Dim objTbl As ObjectId = objDbs.BlockTableId
            Dim objBlk As BlockTable = objTbl.GetObject(OpenMode.ForRead)
            For Each objTyp As ObjectId In objBlk
                Dim objRec As BlockTableRecord = objTrn.GetObject(objTyp, OpenMode.ForRead)
                ' Dependent records, layout blocks and anonymous names starting with "*" are
                ' skipped, so only ordinary named blocks are offered.
                If Not objRec.IsDependent Then
                    If Not objRec.IsLayout Then
                        If Not objRec.Name.StartsWith("*") Then
                            BlkLst.Items.Add(objRec.Name)
                        End If
                    End If
                End If
            Next
        End Using
        ' Every listed block starts ticked.
        SelAll.PerformClick()
    End Sub
    Private Sub SelAll_Click(sender As Object, e As EventArgs) Handles SelAll.Click
        For Idx As Integer = 0 To BlkLst.Items.Count - 1
            BlkLst.SetItemChecked(Idx, True)
        Next
    End Sub
    Private Sub SelNon_Click(sender As Object, e As EventArgs) Handles SelNon.Click
        For Idx As Integer = 0 To BlkLst.Items.Count - 1
            BlkLst.SetItemChecked(Idx, False)
        Next
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
End Class
