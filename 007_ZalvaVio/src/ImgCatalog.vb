' Builds an HTML catalog of chosen image files and shows it in the embedded browser WebWin. PrcAdd
' fills PrcLst with paths. ReportBuild reads each image, can write a PNG thumbnail to the temp
' folder, and stores display strings in ImgDic keyed by path. ReportShow then turns ImgDic and the
' column check boxes into HTML, writes it to TmpHtm and navigates WebWin there. Settings are saved
' with GenRegistry.RegPutValue on close and read back with defaults on load.
#Region " Imports "

Imports System.IO
Imports System.Drawing.Imaging
Imports DotNetSupp

#End Region

Public Class ImgCatalog

#Region " Structures "

    ''' <summary>
    ''' Display strings for one image. PngFil is set only when previews are on, so otherwise it
    ''' stays Nothing.
    ''' </summary>
    Private Structure ImgInf
        Dim PngFil As String
        Dim ShoNam As String
        Dim FilSiz As String
        Dim FilDat As String
        Dim FilTim As String
        Dim WidHgt As String
        Dim BitDep As String
    End Structure

#End Region

#Region " Globals "

    Private TmpHtm As String = ""
    ''' <summary>
    ''' Stays True until Load ends. Load sets FntNam.Text and FntSiz.Text, which can raise the
    ''' change handlers, and ReportShow must not run before TmpHtm holds a path.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' Keyed by the file's full path, so a path listed twice in PrcLst gives one report row.
    ''' </summary>
    Private ImgDic As New Dictionary(Of String, ImgInf)
    Private ObjKey As String = "ImgCatGen"

#End Region

#Region " Controls "

    Private Sub FntNam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FntNam.SelectedIndexChanged
        If Not IsInit Then ReportShow()
    End Sub

    Private Sub FntSiz_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FntSiz.SelectedIndexChanged
        If Not IsInit Then ReportShow()
    End Sub

    ''' <summary>
    ''' The ShoBit setting is stored under the name "ShoVer", the same name Load reads it from.
    ''' Unless RetBmp is checked, the report file and every thumbnail from the last build are
    ''' deleted.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreWid", PreWid.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FntNam", FntNam.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FntSiz", FntSiz.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoBmp", ShoBmp.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoVer", ShoBit.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoSiz", ShoSiz.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoDat", ShoDat.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoTim", ShoTim.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RetBmp", RetBmp.Checked)
        If Not RetBmp.Checked Then
            File.Delete(TmpHtm)
            For Each imgEnt As KeyValuePair(Of String, ImgInf) In ImgDic
                ' Entries built with previews off have no PngFil, so the check skips them.
                If GenStrings.IsValid(imgEnt.Value.PngFil) Then File.Delete(imgEnt.Value.PngFil)
            Next
        End If
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        For Each fntFam As FontFamily In FontFamily.Families
            FntNam.Items.Add(fntFam.Name)
        Next
        ' The default is the panel's current width, so a first run keeps the designer layout.
        SplCon.SplitterDistance = CInt(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width))
        PreWid.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PreWid", "180"))
        FntNam.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FntNam", "Arial"))
        ' Only the first character of this text is used, as the HTML font size: "2 (10 pt)" gives
        ' size 2.
        FntSiz.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FntSiz", "2 (10 pt)"))
        ShoBmp.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoBmp", True))
        ShoBit.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoVer", True))
        ShoSiz.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoSiz", True))
        ShoDat.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoDat", True))
        ShoTim.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoTim", True))
        RetBmp.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RetBmp", False))
        ' One fixed file name, so each render overwrites the previous report.
        TmpHtm = Path.GetTempPath & "tempfile.htm"
        IsInit = False
    End Sub

    ''' <summary>
    ''' One handler for all column toggles. A rebuild happens only when previews are on, so
    ''' thumbnails exist for the Preview column. Otherwise the existing ImgDic is shown again with
    ''' the new columns.
    ''' </summary>
    Private Sub MnuClk_Click(sender As Object, e As EventArgs) Handles ShoBmp.Click, ShoBit.Click,
                                                                       ShoTim.Click, ShoSiz.Click, ShoDat.Click, ShoDim.Click
        If ShoBmp.Checked Then ReportBuild()
        ReportShow()
    End Sub

    Private Sub PrcAdd_Click(sender As Object, e As EventArgs) Handles PrcAdd.Click
        Dim openFileDialog As New OpenFileDialog
        openFileDialog.Filter = "All Supported Formats|*.bmp;*.emf;*.gif;*.ico;*.jpg;*.png;*.tif;*.wmf|" &
            "Windows Bitmap (*.bmp)|*.bmp|Enhanced Metafile (*.emf)|*.emf|CompuServe Gif (*.gif)|*.gif|" &
            "Windows Icon (*.ico)|*.ico|Joint Photographic Experts Group (*.jpg)|*.jpg|" &
            "Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif|Windows Metafile (*.wmf)|*.wmf"
        openFileDialog.Title = "Select Image File"
        openFileDialog.Multiselect = True
        If openFileDialog.ShowDialog() = DialogResult.OK Then
            For Each fileNam As String In openFileDialog.FileNames
                PrcLst.Items.Add(fileNam)
            Next
        End If
    End Sub

    Private Sub PrcGen_Click(sender As Object, e As EventArgs) Handles PrcGen.Click
        ImgDic.Clear()
        ReportBuild()
        ReportShow()
    End Sub

    ''' <summary>
    ''' Only the list is cleared. ImgDic and the shown report keep the old images until the next
    ''' build.
    ''' </summary>
    Private Sub PrcNew_Click(sender As Object, e As EventArgs) Handles PrcNew.Click
        PrcLst.Items.Clear()
    End Sub

    Private Sub ReportBuild()
        ImgDic.Clear()
        Dim i As Integer = 1
        ' The DateTimeKey prefix keeps this build's thumbnail names apart from earlier ones, and i
        ' adds a zero-padded index: the third file becomes "<key>-0003.png" in the temp folder.
        Dim pngRoo As String = GenDateTime.DateTimeKey & "-"
        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Generating: ", PrcLst.Items.Count)
        For Each fileNam As String In PrcLst.Items
            Dim ImgIfo As New ImgInf
            ' The preview width is parsed again for each file, and text that is not a number
            ' throws here.
            Dim newWid As Integer = CType(PreWid.Text, Integer)
            Dim fulBmp As Image = Image.FromFile(fileNam)
            If ShoBmp.Checked Then
                ' The height keeps the aspect ratio: width 180 for a 1600x1200 image gives
                ' 180*1200/1600 = 135.
                Dim newHgt As Integer = CInt((newWid * fulBmp.Height) / fulBmp.Width)
                Dim smlBmp As Bitmap = CType(fulBmp.GetThumbnailImage(newWid, newHgt, Nothing, IntPtr.Zero), Bitmap)
                ImgIfo.PngFil = Path.GetTempPath & pngRoo & i.ToString("0000") & ".png"
                smlBmp.Save(ImgIfo.PngFil, ImageFormat.Png)
                smlBmp.Dispose()
            End If
            ImgIfo.ShoNam = Path.GetFileName(fileNam)
            ' Bytes are divided by 1024 and shown with grouping: 2,560,000 bytes gives 2500, shown
            ' as "2,500KB".
            ImgIfo.FilSiz = Format(FileLen(fileNam) / 1024, "###,###,###") & "KB"
            ' The culture's short date and long time, AM/PM included where it writes one.
            ImgIfo.FilDat = FileDateTime(fileNam).ToShortDateString
            ImgIfo.FilTim = FileDateTime(fileNam).ToLongTimeString
            ImgIfo.WidHgt = fulBmp.Width.ToString & "x" & fulBmp.Height.ToString
            ' The PixelFormat name, for example "Format24bppRgb", is matched by substring.
            Dim bitDep As String = fulBmp.PixelFormat.ToString
            ' The image is released once its size and format have been read, which frees the file
            ' opened by Image.FromFile.
            fulBmp.Dispose()
            If bitDep.Contains("1bpp") Then
                ImgIfo.BitDep &= "1bit"
            ElseIf bitDep.Contains("24bpp") Then
                ImgIfo.BitDep &= "24bit"
            ElseIf bitDep.Contains("4bpp") Then
                ImgIfo.BitDep &= "4bit"
            ElseIf bitDep.Contains("8bpp") Then
                ImgIfo.BitDep &= "8bit"
            ElseIf bitDep.Contains("16bpp") Then
                ImgIfo.BitDep &= "16bit"
            ElseIf bitDep.Contains("32bpp") Then
                ImgIfo.BitDep &= "32bit"
            ElseIf bitDep.Contains("64bpp") Then
                ImgIfo.BitDep &= "64bit"
            Else
                ImgIfo.BitDep &= "?bit"
            End If
            ' The key is the full path. A file listed twice is added only once.
            If Not ImgDic.ContainsKey(fileNam) Then ImgDic.Add(fileNam, ImgIfo)
            ' The progress count was set to PrcLst.Items.Count, so it advances once per list
            ' entry, duplicates included.
            SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            i += 1
        Next
        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
    End Sub

    Private Sub ReportShow()
        ' The shared font tags wrap every header and cell, so a font change restyles the whole
        ' report without a rebuild.
        Dim fntIni As String = "<font face='" & FntNam.Text & "' size='" & FntSiz.Text.Substring(0, 1) & "'>"
        Dim fntTrm As String = "</font>"
        Dim hedIni As String = "<th>" & fntIni & "&nbsp;"
        Dim hedTrm As String = "&nbsp;" & fntTrm & "</th>"
        Dim bmpIni As String = "<td align='center'>&nbsp;<img border='0' src='"
        Dim bmpTrm As String = "'>&nbsp;</td>"
        Dim rgtIni As String = "<td align='right' valign='top'>" & fntIni & "&nbsp;"
        Dim lftIni As String = "<td valign='top'>" & fntIni & "&nbsp;"
        Dim lftTrm As String = "&nbsp;" & fntTrm & "</td>"
        ' The buffer is presized for large reports, and the whole page is built in memory before
        ' the single write.
        Dim tmpBld As New System.Text.StringBuilder(100000)
        tmpBld.Append("<html><body>")
        tmpBld.Append("<title>Image Catalog</title>")
        tmpBld.Append("<div align='center'>")
        tmpBld.Append(fntIni & "<h3>Image Report</h3>" & fntTrm)
        tmpBld.Append(fntIni & Format(Now, "Long Date") & "  " & Format(Now, "Long Time") & fntTrm & "<br>")
        tmpBld.Append("<table style='border-collapse: collapse' border='0' bordercolor='#000000' cellpadding='3'>")
        tmpBld.Append("<tr>")
        If ShoBmp.Checked Then tmpBld.Append(hedIni & "Preview" & hedTrm)
        tmpBld.Append(hedIni & "File" & hedTrm)
        If ShoSiz.Checked Then tmpBld.Append(hedIni & "Size" & hedTrm)
        If ShoDat.Checked Then tmpBld.Append(hedIni & "Date" & hedTrm)
        If ShoTim.Checked Then tmpBld.Append(hedIni & "Time" & hedTrm)
        If ShoDim.Checked Then tmpBld.Append(hedIni & "Pixels" & hedTrm)
        If ShoBit.Checked Then tmpBld.Append(hedIni & "Bits" & hedTrm)
        tmpBld.Append("</tr>")
        tmpBld.Append("<br>")
        ' Cells are added in the same order and under the same check boxes as the headers above,
        ' so the columns line up.
        For Each imgEnt As KeyValuePair(Of String, ImgInf) In ImgDic
            tmpBld.Append("<tr>")
            ' The image source is the thumbnail's plain temp-folder path, which the browser loads
            ' from the local file.
            If ShoBmp.Checked Then tmpBld.Append(bmpIni & imgEnt.Value.PngFil & bmpTrm)
            tmpBld.Append(lftIni & imgEnt.Value.ShoNam & lftTrm)
            If ShoSiz.Checked Then tmpBld.Append(rgtIni & imgEnt.Value.FilSiz & lftTrm)
            If ShoDat.Checked Then tmpBld.Append(rgtIni & imgEnt.Value.FilDat & lftTrm)
            If ShoTim.Checked Then tmpBld.Append(rgtIni & imgEnt.Value.FilTim & lftTrm)
            If ShoDim.Checked Then tmpBld.Append(rgtIni & imgEnt.Value.WidHgt & lftTrm)
            If ShoBit.Checked Then tmpBld.Append(rgtIni & imgEnt.Value.BitDep & lftTrm)
            tmpBld.Append("</tr>")
        Next
        tmpBld.Append("</table>")
        tmpBld.Append("</div></body></html>")
        ' The report is written with the system default encoding, and False overwrites any earlier
        ' report.
        Using outFil As New StreamWriter(TmpHtm, False, System.Text.Encoding.Default)
            outFil.Write(tmpBld.ToString)
            outFil.Close()
        End Using
        ' The loop pumps messages until WebWin finishes loading, so the page is complete when
        ' ReportShow returns. Print and Save As work on that loaded page.
        WebWin.SuspendLayout()
        WebWin.Navigate(TmpHtm)
        While WebWin.IsBusy
            GenSystem.DoEvents()
        End While
        WebWin.ResumeLayout()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub TooPrt_Click(sender As Object, e As EventArgs) Handles TooPrt.Click
        WebWin.ShowPrintDialog()
    End Sub

    Private Sub TooSav_Click(sender As Object, e As EventArgs) Handles TooSav.Click
        WebWin.ShowSaveAsDialog()
    End Sub

#End Region

End Class
