' Lets the user pick two drawing files, remembers thirteen check box settings between sessions,
' and filters and exports a result grid. The load handler reads each check box from the registry
' under ObjKey, and the closing handler writes the same thirteen values back under the same key.
' Changing the category list shows or hides grid rows by their first column. Toolbar buttons pass
' the grid to shared copy, spreadsheet, browser, table and document helpers.
Imports System.IO
Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenDataGrid

Partial Public Class DwgCompDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Registry subkey shared by the load and closing handlers and used as the help topic. Settings
    ''' saved at close are only found again at load if both use the same value.
    ''' </summary>
    Dim ObjKey As String

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub CatLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatLst.SelectedIndexChanged
        ' With no rows there is nothing to filter, so the cursor and focus are left alone.
        If ResGrd.RowCount > 0 Then
            Cursor = Cursors.WaitCursor
            ' Pumping messages here lets the wait cursor paint before the loop holds the UI
            ' thread.
            DoEvents()
            With ResGrd
                .SuspendLayout()
                ' Auto-sizing is switched off so column widths are not recomputed on every row
                ' visibility change. It is restored once all rows are done.
                For X = 0 To .ColumnCount - 1
                    .Columns(X).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                Next
                ProgressInit(ActEdt, "Processing: ", .RowCount)
                For Y = 0 To .RowCount - 1
                    ' "All" shows every row. Otherwise a row stays visible only when its first
                    ' cell equals the selected text exactly, so rows of other categories are
                    ' hidden.
                    If CatLst.Text = "All" Then
                        .Rows(Y).Visible = True
                    Else
                        .Rows(Y).Visible = IIf(.Item(0, Y).Value = CatLst.Text, True, False)
                    End If
                    ProgressBump(ActEdt)
                Next
                ProgressStop(ActEdt)
                .Columns("CatCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                .Columns("ItmCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                .Columns("OldCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                .Columns("NewCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                ' The comment column takes whatever width is left after the other four size to
                ' their contents.
                .Columns("ComCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .ResumeLayout()
            End With
            Cursor = Cursors.Default
            ResGrd.Focus()
            DoEvents()
        End If
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Each value name here must match the name read in the load handler, or the setting is
        ' lost between sessions.
        RegPutValue("ZalvaVio", ObjKey, "ChkAid", ChkAid.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkBlk", ChkBlk.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkDim", ChkDim.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkGrp", ChkGrp.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkLay", ChkLay.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkLyo", ChkLyo.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkLtp", ChkLtp.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkObj", ChkObj.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkPcf", ChkPcf.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkTxt", ChkTxt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkUcs", ChkUcs.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkVar", ChkVar.Checked)
        RegPutValue("ZalvaVio", ObjKey, "ChkVue", ChkVue.Checked)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        ' The default of True applies when nothing has been stored yet, so every box starts
        ' checked.
        ChkAid.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkAid", True)
        ChkBlk.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkBlk", True)
        ChkDim.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkDim", True)
        ChkGrp.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkGrp", True)
        ChkLay.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkLay", True)
        ChkLyo.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkLyo", True)
        ChkLtp.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkLtp", True)
        ChkObj.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkObj", True)
        ChkPcf.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkPcf", True)
        ChkTxt.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkTxt", True)
        ChkUcs.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkUcs", True)
        ChkVar.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkVar", True)
        ChkVue.Checked = RegGetValue("ZalvaVio", ObjKey, "ChkVue", True)
        ' Setting the index raises the category filter handler when it changes. With an empty grid
        ' that handler returns at once.
        CatLst.SelectedIndex = 0
        ' When running under a debugger, both file boxes are prefilled.
        If Debugger.IsAttached Then
            OldFil.Text = "E:\Drawing\Compare1.dwg"
            NewFil.Text = "E:\Drawing\Compare2.dwg"
        End If
    End Sub

    Private Sub OldSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OldSel.Click
        Using OpenFileDialog As New OpenFileDialog
            OpenFileDialog.Filter = "CAD Drawing File (*.dwg)|*.dwg"
            OpenFileDialog.Title = "Select Drawing File"
            ' The dialog starts in the current file's folder only when IsValid accepts the text.
            ' Cancelling leaves the text unchanged.
            If IsValid(OldFil.Text) Then OpenFileDialog.InitialDirectory = Path.GetDirectoryName(OldFil.Text)
            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OldFil.Text = OpenFileDialog.FileName
            End If
        End Using
    End Sub

    Private Sub NewSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewSel.Click
        Using OpenFileDialog As New OpenFileDialog
            OpenFileDialog.Filter = "CAD Drawing File (*.dwg)|*.dwg"
            OpenFileDialog.Title = "Select Drawing File"
            ' Same flow as the first file picker, applied to the second file box.
            If IsValid(NewFil.Text) Then OpenFileDialog.InitialDirectory = Path.GetDirectoryName(NewFil.Text)
            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                NewFil.Text = OpenFileDialog.FileName
            End If
        End Using
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ' ObjKey also selects the help topic.
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TbrCpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrCpy.Click
        ' Each toolbar action hands over the whole grid, and the helper decides what to take from
        ' it.
        Copy(ResGrd)
    End Sub

    Private Sub TbrExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrExl.Click
        SendToExcel(ResGrd, False)
    End Sub

    Private Sub TbrPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrPrt.Click
        SendToBrowser(ResGrd)
    End Sub

    Private Sub TbrTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SendToTable(ResGrd)
    End Sub

    Private Sub TbrWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrWrd.Click
        SendToWord(ResGrd, False)
    End Sub

End Class
