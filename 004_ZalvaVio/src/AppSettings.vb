' A Windows Forms form that lays out a command toolbar with add, delete and clear buttons, a data
' grid, check boxes, a numeric up-down, list boxes, radio buttons and text boxes inside nested
' table layouts and group boxes. The constructor creates and arranges these controls through
' InitializeComponent. A few private fields hold path, variable and change state beside the
' controls. Dispose releases the component container and then hands off to the base form.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Resources
Imports System.ComponentModel
Imports Microsoft.Win32
Imports DotNetSupp

Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Handles clauses bind event handlers to them, and
    ''' assigning a different control to a field moves those handlers to it automatically.
    ''' </summary>
    Friend WithEvents CmdBar As System.Windows.Forms.ToolStrip
    Friend WithEvents CmdAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdGrd As System.Windows.Forms.DataGridView
    Friend WithEvents CmdClr As System.Windows.Forms.ToolStripButton
    Friend WithEvents PatNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HtmBrd As System.Windows.Forms.CheckBox
    Friend WithEvents PagHover As System.Windows.Forms.TabPage
    Friend WithEvents HovLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FldFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FldLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HovEdt As System.Windows.Forms.TextBox
    Friend WithEvents HovPst As System.Windows.Forms.Button
    Friend WithEvents HovFld As System.Windows.Forms.ListBox
    Friend WithEvents OptFrm As System.Windows.Forms.GroupBox
    Friend WithEvents OptLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HovNes As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents HovSep As System.Windows.Forms.TextBox
    Friend WithEvents HovPri As System.Windows.Forms.RadioButton
    Friend WithEvents ObjFrm As System.Windows.Forms.GroupBox
    Friend WithEvents HovLst As System.Windows.Forms.ListBox
    Friend WithEvents HovIni As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip5 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip6 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip7 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip8 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DocLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ReaLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SnkLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SwtLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CntLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DatLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OthLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents VarLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LayLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CmdLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CmdOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IsoLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LitLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DrwLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GenPan As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StaLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents IntLyo As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' These two columns form a pair: a combo-box column that offers a fixed set of choices and a
    ''' free-text column for the value that goes with each choice.
    ''' </summary>
    Friend WithEvents _Variable As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents _Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HtmImg As System.Windows.Forms.NumericUpDown

  Private AppPth As String = ""
  ''' <summary>
  ''' Starts True for every new instance of the form.
  ''' </summary>
  Private IsInit As Boolean = True
  
  Private VarFil As String = ""
  ''' <summary>
  ''' No initializer is given, so this starts False as the Visual Basic default for Boolean.
  ''' </summary>
  Private VarChg As Boolean

#Region "Constructors"
  ''' <summary>
  ''' The control fields above stay Nothing until InitializeComponent has run, so any setup code
  ''' must come after this call.
  ''' </summary>
  Public Sub New()
    ' Cet appel est requis par le concepteur de formulaire Windows.
    InitializeComponent()
    ' Ajoutez du code d'initialisation en longueur après 'InitializeComponent()' appel.
  End Sub

#End Region

    'Form se substitu‚ a Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form still releases its handle even when disposing
        ' the container throws.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched. The Nothing check covers a form whose container was
            ' never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call has to come last so the form's own window and child controls are torn
            ' down after the container's components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
