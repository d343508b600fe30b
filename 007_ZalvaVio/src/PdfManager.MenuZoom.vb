' Menu handlers that each set one display property on the VueWin PDF viewer when clicked, with no
' other shared state.
Imports O2S.Components.PDFView4NET

Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

#Region "Menu Zoom"
    ''' <summary>
    ''' Changes what mouse interaction in the viewer does rather than changing the scale at once.
    ''' </summary>
    Private Sub ZomWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomWin.Click
        VueWin.WorkMode = UserInteractiveWorkMode.Zoom
    End Sub

    Private Sub ZomAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomAct.Click
        ' Sets an explicit zoom value, unlike the next three handlers, which choose a fit mode
        ' whose scale the viewer works out from its own size.
        VueWin.Zoom = 100
    End Sub

    Private Sub ZomVis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomVis.Click
        VueWin.ZoomMode = PDFZoomMode.FitVisible
    End Sub

    Private Sub ZomWid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomWid.Click
        VueWin.ZoomMode = PDFZoomMode.FitWidth
    End Sub

    Private Sub ZomHgt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomHgt.Click
        VueWin.ZoomMode = PDFZoomMode.FitHeight
    End Sub

    Private Sub ZomSng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomSng.Click
        ' This and the next two handlers change how pages are arranged rather than their scale.
        VueWin.PageDisplayLayout = PDFPageDisplayLayout.SinglePage
    End Sub

    Private Sub ZomOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomOne.Click
        VueWin.PageDisplayLayout = PDFPageDisplayLayout.OneColumn
    End Sub

    Private Sub ZomTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZomTwo.Click
        VueWin.PageDisplayLayout = PDFPageDisplayLayout.TwoColumnLeft
    End Sub

#End Region

End Class
