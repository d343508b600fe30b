' Declares the form's toolbar, PDF page view and settings controls, and saves their state when the
' form closes. The closing handler writes the splitter width, two format fields and the text or
' checked state of the settings controls. Each value is stored under the "ZalvaVio" root and the
' ObjKey field, named after its control, and the shown document is then closed and disposed.
' Pressing Escape closes the form.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms.ButtonBase
Imports TPW = ZalvaVio.CreatePdf
Imports DotNetSupp

Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These toolstrip labels, combo boxes, buttons and the separator are declared WithEvents so
    ''' that Handles clauses can bind to their events, and being Private they are reachable only
    ''' inside PdfManager.
    ''' </summary>
    Private WithEvents ZomHdr As System.Windows.Forms.ToolStripLabel
    Private WithEvents ZomPer As System.Windows.Forms.ToolStripComboBox
    Private WithEvents RotHdr As System.Windows.Forms.ToolStripLabel
    Private WithEvents RotAng As System.Windows.Forms.ToolStripComboBox
    Private WithEvents ZomAct As System.Windows.Forms.ToolStripButton
    Private WithEvents ZomVis As System.Windows.Forms.ToolStripButton
    Private WithEvents ZomWid As System.Windows.Forms.ToolStripButton
    Private WithEvents ZomHgt As System.Windows.Forms.ToolStripButton
    Private WithEvents SepThr As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ZomSng As System.Windows.Forms.ToolStripButton
    Private WithEvents ZomOne As System.Windows.Forms.ToolStripButton
    Private WithEvents ZomTwo As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This is a page view control from the PDFView4NET library, which renders PDF pages on the
    ''' form.
    ''' </summary>
    Private WithEvents VueWin As O2S.Components.PDFView4NET.PDFPageView
    ''' <summary>
    ''' Unlike the toolstrip fields, these settings controls are Public, so code outside the form
    ''' can read or change them, and their Text and Checked values are what FormClosing saves.
    ''' </summary>
    Public WithEvents PrmFrm As System.Windows.Forms.GroupBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents InsHor As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents InsVer As System.Windows.Forms.TextBox
    Public WithEvents PntPik As System.Windows.Forms.Button
    Public WithEvents InsScl As System.Windows.Forms.TextBox
    Public WithEvents SclLbl As System.Windows.Forms.Label
    Public WithEvents RotLbl As System.Windows.Forms.Label
    Public WithEvents InsRot As System.Windows.Forms.TextBox
    Public WithEvents PagLst As System.Windows.Forms.ListBox
    Public WithEvents SetFrm As System.Windows.Forms.GroupBox
    Public WithEvents DisLbl As System.Windows.Forms.Label
    Public WithEvents TotPix As System.Windows.Forms.TextBox
    Public WithEvents InsExp As System.Windows.Forms.CheckBox
    Public WithEvents UseWgt As System.Windows.Forms.CheckBox
    Public WithEvents BakSol As System.Windows.Forms.CheckBox
    Public WithEvents ImgVec As System.Windows.Forms.CheckBox
    Public WithEvents CnvRnd As System.Windows.Forms.CheckBox
    Public WithEvents ZomExt As System.Windows.Forms.CheckBox
    Public WithEvents ImpPth As System.Windows.Forms.CheckBox
    Public WithEvents ImpImg As System.Windows.Forms.CheckBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ImpFil As System.Windows.Forms.CheckBox
    Public WithEvents ImpTxt As System.Windows.Forms.CheckBox
    Public WithEvents ImgCon As System.Windows.Forms.CheckBox
    Public WithEvents ClsCom As System.Windows.Forms.CheckBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents SubFol As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents InsGap As System.Windows.Forms.TextBox
    Public WithEvents ImgOcr As System.Windows.Forms.CheckBox
    Public WithEvents TxtPar As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' This handler runs on every close, whether from Escape, the window frame or code, and never
    ''' sets e.Cancel, so closing always goes ahead.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Panel1.Width records the splitter position in pixels, while ImgFmt and ImgRes are form
        ' fields rather than controls, so their current values are passed as they stand.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgFmt", ImgFmt)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgRes", ImgRes)
        ' Text box contents are stored as raw strings without parsing, so an empty or malformed
        ' entry is saved unchanged.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgExt", ImgExt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsGap", InsGap.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsScl", InsScl.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsRot", InsRot.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SubFol", SubFol.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TotPix", TotPix.Text)
        ' Each check box contributes its Boolean Checked state as one value.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BakSol", BakSol.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ClsCom", ClsCom.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CnvRnd", CnvRnd.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgCon", ImgCon.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgOcr", ImgOcr.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgVec", ImgVec.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpFil", ImpFil.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpImg", ImpImg.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpPth", ImpPth.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpTxt", ImpTxt.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsExp", InsExp.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TxtPar", TxtPar.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseWgt", UseWgt.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ZomExt", ZomExt.Checked)

        ' The document is released only after every setting is written, so an exception from Close
        ' or Dispose comes too late to stop the save; Dispose follows Close to free the object's
        ' resources.
        VueDoc.Close()

        VueDoc.Dispose()

    End Sub

    ''' <summary>
    ''' A form-level KeyDown sees only keys the form itself receives, for example with KeyPreview on
    ''' or when no child control consumes the key.
    ''' </summary>
    Private Sub MainForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Me.Close raises FormClosing, so Escape saves the settings and releases the document in
        ' the same way as any other close.
        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub


End Class
