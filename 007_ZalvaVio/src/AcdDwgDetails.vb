' Fills a drawing details form from a drawing file path with a preview image, file version, size
' and timestamp, plus summary, statistics and custom properties read through SupExtEditor.
' SetDrawing returns without changing the form when the file does not exist.
Imports System.IO

Public Class AcdDwgDetails

  Public Sub SetDrawing(ByVal DwgFil As String)
    Dim DwgBmp As Bitmap, BmpImg As Object, GrpPrp() As String, IdxCtr As Short
    Dim DwgPrp As SupExtEditor.DsProps, PrpDat() As String
    If Not File.Exists(DwgFil) Then Exit Sub
    Me.Text = "Drawing Details [" & DwgFil & "]"

    DwgBmp = SupExtEditor.DwgBitmap(DwgFil, 1.0F)
    If DwgBmp IsNot Nothing Then
      PreImg.SizeMode = PictureBoxSizeMode.CenterImage
      ' Copies the preview into a new bitmap so DwgBmp can be disposed while PreImg keeps its own
      ' image.
      BmpImg = New Bitmap(DwgBmp.Width, DwgBmp.Height)
      Using BmpGrp As Graphics = Graphics.FromImage(BmpImg)
        BmpGrp.DrawImage(DwgBmp, 0, 0)
      End Using
      DwgBmp.Dispose()
      PreImg.Image = BmpImg
    Else
      PreImg.Visible = False
      NopLbl.Visible = True
    End If

    FilVer.Text = SupExtEditor.DwgVersStr(DwgFil)
    ' Shows the byte count in kilobytes, for example 3072 bytes becomes "3KB".
    FilSiz.Text = Format(FileLen(DwgFil) / 1024, "###,###,###") & "KB"
    ' The first space-separated token is the date; the remaining tokens are joined back as the
    ' time, which keeps any AM/PM suffix.
    GrpPrp = FileDateTime(DwgFil).ToString.Split(" ")
    FilDat.Text = GrpPrp(0)
    FilTim.Text = String.Join(" ", GrpPrp, 1, GrpPrp.Length - 1)

    DwgPrp = New SupExtEditor.DsProps
    If SupExtEditor.DwgPropDirect(DwgFil, DwgPrp) Then
      SumTit.Text = DwgPrp.Title
      SumSub.Text = DwgPrp.Subject
      SumAut.Text = DwgPrp.Author
      SumKey.Text = DwgPrp.Keywords
      SumCom.Text = DwgPrp.Comments
      SumHyp.Text = DwgPrp.HyperlinkBase

      StaCre.Text = DwgPrp.Created
      StaMod.Text = DwgPrp.Modified
      StaLas.Text = DwgPrp.LastSavedBy
      StaRev.Text = DwgPrp.RevisionNumber
      StaTot.Text = DwgPrp.TotalEditingTime

      If DwgPrp.Custom.Length > 0 Then
        For IdxCtr = 0 To DwgPrp.Custom.Length - 1
          ' Splits at the first "=" only, so "Rev=A=1" gives name "Rev" and value "A=1".
          PrpDat = DwgPrp.Custom(IdxCtr).Split(New Char() {"="c}, 2)
          PrcGrd.Rows.Add(PrpDat(0), PrpDat(1))
        Next
      End If
    End If

  End Sub

End Class
