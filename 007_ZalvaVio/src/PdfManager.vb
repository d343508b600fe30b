' Declares the designer-managed half of a Windows Forms dialog: the controls it holds as fields, a
' set of private state fields, its disposal and its constructor. Disposal releases the component
' container before handing off to the base form. The state fields are only declared and
' initialised here, and nothing in this part reads or writes them.
#Region "Imports"
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Microsoft.Office.Interop
Imports BrSys = Teigha.Runtime
Imports BrGe = Teigha.Geometry
Imports BrDb = Teigha.DatabaseServices
Imports BrGi = Teigha.GraphicsInterface
Imports TD = Autodesk.AutoCAD
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET.TextExtractions
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Security
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit dispose; during finalization
            ' (disposing is False) or when no container exists, the container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its own resources even if
            ' disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents SetTwo As System.Windows.Forms.GroupBox
    Friend WithEvents SetOne As System.Windows.Forms.GroupBox
    Friend WithEvents SetThr As System.Windows.Forms.GroupBox
    Friend WithEvents ImgExt As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SetFou As System.Windows.Forms.GroupBox
    Friend WithEvents PagSta As System.Windows.Forms.Label
    Friend WithEvents PagLbl As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SepFiv As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PagLab As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents WebLod As System.Windows.Forms.Button

#Region "Parameters"
    ''' <summary>
    ''' Field initializers like these run before the constructor body, so the values are in place by
    ''' the time InitializeComponent is called.
    ''' </summary>
    Private IsInit As Boolean   = True
    Private TopNod As TreeNode
    Private LstFil As String
    Private LstBtn As Integer
    Private LstPnt As Point
    Private LstPag As String
    Private ImgFmt As String
    Private ImgRes As Single
    Private SrcWrd As String    = ""
    Private ObjKey As String    = "ImpPdfFil"
    Private PrcSpc As PdfReader.PdfProcSpecs
    Private PdfFil As String    = ""
    Private SysDic As Dictionary(Of String, String)
#End Region

    ''' <summary>
    ''' Runs InitializeComponent as its only step.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
