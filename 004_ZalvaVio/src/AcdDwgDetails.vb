''' <summary>
''' Fills the drawing-details form from one drawing file, which must exist or nothing is changed. It
''' shows the preview bitmap, the version string, the size, the timestamp and the summary and custom
''' properties read from the file.
''' </summary>
Public Class AcdDwgDetails

#Region "Preview and Summary Properties"
    Public Sub SetDrawing(ByVal DwgFil As String)
        Dim sDat() As String
        Dim sCus() As String
        If Not IO.File.Exists(DwgFil) Then Return
        Me.Text = "Drawing Details [" & DwgFil & "]"
        Dim DwgImg As Bitmap = DwgBitmap(DwgFil, 1)
        If Not DwgImg Is Nothing Then
            PreImg.SizeMode = PictureBoxSizeMode.CenterImage
            ' The preview is drawn onto a new bitmap of the same size so the bitmap returned by
            ' DwgBitmap can be disposed while the picture box keeps its own image.
            Dim NewImg As New Bitmap(DwgImg.Width, DwgImg.Height)
            Dim pGra As Graphics = Graphics.FromImage(NewImg)
            pGra.DrawImage(DwgImg, 0, 0)
            pGra.Dispose()
            DwgImg.Dispose()
            PreImg.Image = NewImg
        Else
            PreImg.Visible = False
            NopLbl.Visible = True
        End If
        FilVer.Text = DwgVersStr(DwgFil)
        ' Bytes are divided by 1024 and grouped, so 1,536,000 bytes shows as "1,500KB".
        FilSiz.Text = Format(FileLen(DwgFil) / 1024, "###,###,###") & "KB"
        Dim pDat As DateTime = FileDateTime(DwgFil)
        ' The first space-separated token of the culture-formatted timestamp is the date; the
        ' remaining tokens, such as the time and any AM/PM marker, are rejoined.
        sDat = pDat.ToString.Split(" "c)
        FilDat.Text = sDat(0)
        FilTim.Text = String.Join(" ", sDat, 1, sDat.Length - 1)
        Dim Custom As DsProps
        If DwgPropDirect(DwgFil, Custom) Then
            SumTit.Text = Custom.Title
            SumSub.Text = Custom.Subject
            SumAut.Text = Custom.Author
            SumKey.Text = Custom.Keywords
            SumCom.Text = Custom.Comments
            SumHyp.Text = Custom.HyperlinkBase
            StaCre.Text = Custom.Created
            StaMod.Text = Custom.Modified
            StaLas.Text = Custom.LastSavedBy
            StaRev.Text = Custom.RevisionNumber
            StaTot.Text = Custom.TotalEditingTime
            If Custom.Custom.Length > 0 Then
                Dim I As Int16
                For I = 0 To Custom.Custom.Length - 1
                    ' Each custom entry is split at the first "=" into the Name and Value columns.
                    sCus = Custom.Custom(I).Split(New Char() {"="c}, 2)
                    ' An entry with no "=" gets an empty Value.
                    PrcGrd.Rows.Add(sCus(0), If(sCus.Length > 1, sCus(1), ""))
                Next
            End If
        End If
    End Sub
#End Region
End Class
