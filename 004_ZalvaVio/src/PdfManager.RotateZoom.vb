' Lets the user rotate the current page and control zoom and page layout in the VueWin PDF viewer,
' and mirrors the viewer's layout and zoom mode back onto the ZomSng/ZomOne/ZomTwo and
' ZomWid/ZomHgt/ZomVis check controls. The click handlers only set viewer properties. The two
' Changed handlers read the viewer's current value, so when the viewer is in a layout or zoom mode
' outside their group, every control in that group ends up unchecked.
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenSystem

Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

    Private Sub RotAng_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RotAng.SelectedIndexChanged

        ' Returns at once while IsInit is set, so index changes made while the form is being set
        ' up do not touch the page rotation.
        If IsInit Then Return

        Cursor = Cursors.WaitCursor
        ' DoEvents gives the wait cursor a chance to show before the rotation work starts.
        DoEvents()

        ' Only the page at VueWin.PageNumber is rotated, and the angle is matched on the combo's
        ' text. Text other than "0", "90", "180" or "270" leaves the rotation unchanged, but the
        ' zoom below is still reset.
        Select Case RotAng.Text
            Case "0"
                VueWin.Document.Pages(VueWin.PageNumber).Rotation = O2S.Components.PDFView4NET.PDFPageRotation.Page0
            Case "90"
                VueWin.Document.Pages(VueWin.PageNumber).Rotation = O2S.Components.PDFView4NET.PDFPageRotation.Page90
            Case "180"
                VueWin.Document.Pages(VueWin.PageNumber).Rotation = O2S.Components.PDFView4NET.PDFPageRotation.Page180
            Case "270"
                VueWin.Document.Pages(VueWin.PageNumber).Rotation = O2S.Components.PDFView4NET.PDFPageRotation.Page270
        End Select

        ' Refits the page as a whole visible page after rotating, because a 90 or 270 turn swaps
        ' the page's width and height.
        VueWin.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.VisiblePage

        Cursor = Cursors.Default
        DoEvents()

    End Sub

    Private Sub VueWin_PageDisplayLayoutChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Each check is a separate comparison, so at most one of the three can be true.
        ZomSng.Checked = (VueWin.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.SinglePage)
        ZomOne.Checked = (VueWin.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.OneColumn)
        ZomTwo.Checked = (VueWin.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.TwoColumn)

    End Sub

    Private Sub VueWin_ZoomModeChanged(ByVal sender As Object, ByVal e As EventArgs)

        ZomWid.Checked = (VueWin.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.PageWidth)
        ZomHgt.Checked = (VueWin.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.PageHeight)
        ZomVis.Checked = (VueWin.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.VisiblePage)

    End Sub

    Private Sub ZomPer_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' Sets the zoom only when the text passes IsValid. The parsed number is used as-is, so
        ' "150" sets Zoom to 150.
        If IsValid(ZomPer.Text) Then VueWin.Zoom = Single.Parse(ZomPer.Text)

    End Sub

    Private Sub ZomInn_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' Changes the viewer's interactive work mode instead of the zoom value. The zoom then
        ' comes from the user's later mouse actions in the viewer.
        VueWin.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.ZoomInMode

    End Sub

    Private Sub ZomOut_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.ZoomOutMode

    End Sub

    Private Sub ZomDyn_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.ZoomDynamicMode

    End Sub

    Private Sub ZomWin_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.ZoomWindowMode

    End Sub

    Private Sub ZomAct_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' Same scale that ZomPer sets for the text "100".
        VueWin.Zoom = 100

    End Sub

    Private Sub ZomVis_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.VisiblePage

    End Sub

    Private Sub ZomWid_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.PageWidth

    End Sub

    Private Sub ZomHgt_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.PageHeight

    End Sub

    Private Sub ZomSng_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.SinglePage

    End Sub

    Private Sub ZomOne_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.OneColumn

    End Sub

    Private Sub ZomTwo_Click(ByVal sender As Object, ByVal e As EventArgs)

        VueWin.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.TwoColumn

    End Sub

End Class
