' Declares, as part of a Windows Forms settings dialog, its group boxes, check boxes, combo box
' and labels as WithEvents fields, so methods of the class can attach to their events with Handles
' clauses.
Imports System.Drawing.Printing

Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The fields are Public, so code outside the form can read or change these controls' state
    ''' directly.
    ''' </summary>
    Public WithEvents DatFrm As System.Windows.Forms.GroupBox
    Public WithEvents ReaBlkDuo As System.Windows.Forms.CheckBox
    Public WithEvents ReaBlkDus As System.Windows.Forms.CheckBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents HtmSiz As System.Windows.Forms.ComboBox
    Public WithEvents ReaUpdMtx As System.Windows.Forms.CheckBox
    Public WithEvents DocFrm As System.Windows.Forms.GroupBox
    Public WithEvents LnkUpd As System.Windows.Forms.CheckBox
    Public WithEvents LnkRel As System.Windows.Forms.CheckBox
    Public WithEvents LnkLok As System.Windows.Forms.CheckBox
    Public WithEvents Label18 As Label
#End Region

End Class
