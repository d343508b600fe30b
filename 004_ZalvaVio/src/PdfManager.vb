' Declares a Windows Forms dialog class: its designer-managed control fields, its disposal of the
' components container and the private state the form keeps between events. The constructor calls
' InitializeComponent before any other setup, so the WithEvents control fields are filled before
' any code reads them. Dispose releases the container's components and then always hands off to
' the base Form.
Imports System.Runtime.InteropServices.Marshal
Imports System.Reflection.Assembly
Imports System.Security.Cryptography
Imports system.Windows.Media.Imaging
Imports System.IO.Path

Imports Autodesk.AutoCAD.EditorInput.PromptStringOptions
Imports Autodesk.AutoCAD.Internal.Utils
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Windows.Window
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Publishing.Publisher
Imports Autodesk.AutoCAD.GraphicsSystem.HardwareClipPlane

Imports System.Windows.FrameworkElement
Imports System.Windows.BaseUriHelper
Imports System.Windows.Threading

Imports vb = Microsoft.VisualBasic
Imports wnd = System.Windows
Imports cnv = System.Convert
Imports dat = System.DateTime
Imports acAp = Autodesk.AutoCAD.ApplicationServices.Application

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if releasing the container throws.
        Try
            ' Components are released only on an explicit Dispose; when disposing is False the
            ' call comes from finalization. The container stays Nothing if nothing was ever added
            ' to it, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Releases the form itself, whether disposing is True or False.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach automatically whenever one of these
    ''' fields is assigned.
    ''' </summary>
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZomInn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZomWin As System.Windows.Forms.ToolStripButton
    Friend WithEvents RgtLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SepFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents LftLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PagPan As System.Windows.Forms.Panel
    Friend WithEvents Process As System.Windows.Forms.Button
    Friend WithEvents FilLod As System.Windows.Forms.Button
    Friend WithEvents TabSet As System.Windows.Forms.TabPage
    Friend WithEvents SetLyo As System.Windows.Forms.TableLayoutPanel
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

    'Form variables global definitions:
    Private IsInit As Boolean = True

    Private TopNod As TreeNode
    ''' <summary>
    ''' LstFil and LstPag start as Nothing, unlike SrcWrd and PdfFil, which start as empty strings.
    ''' </summary>
    Private LstFil As String
    Private LstBtn As Integer
    Private LstPnt As Drawing.Point
    Private LstPag As String
    Private ImgFmt As String

    ''' <summary>
    ''' Stays 0 until some code assigns it.
    ''' </summary>
    Private ImgRes As Single
    Private SrcWrd As String = ""
    Private ObjKey As String = "ImpPdfFil"

    Private PrcSpc As PdfReader.PdfProcSpecs
    Private PdfFil As String = ""

    ''' <summary>
    ''' Declared without New, so it is Nothing until some code creates the dictionary.
    ''' </summary>
    Private SysDic As Dictionary(Of String, String)

    ''' <summary>
    ''' InitializeComponent must come first, because setup added after it depends on the controls
    ''' already existing.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

End Class
