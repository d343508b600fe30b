' Declares a Partial class, derived from Form, that holds the controls of a settings window and
' four private fields of form state. The DesignerGenerated attribute marks the class as generated
' code, so the control declarations are meant to be kept through the Windows Forms designer rather
' than edited by hand. Every control field is Friend and WithEvents. Any code in the same assembly
' can reach it, and handlers that name it in a Handles clause stay bound to whichever instance the
' field holds.
Imports DotNetSupp
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field acts as a property. Assigning a new control detaches the Handles-bound
    ''' handlers from the old object and attaches them to the new one, and assigning Nothing
    ''' detaches them. So swapping a control at run time keeps its event wiring, while holding a
    ''' control in a plain variable would not.
    ''' </summary>
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents LayOff As System.Windows.Forms.RadioButton
    Friend WithEvents LayFrz As System.Windows.Forms.RadioButton
    Friend WithEvents HtmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents InsertLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LeaLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LeaAli As System.Windows.Forms.RadioButton
    Friend WithEvents LeaHor As System.Windows.Forms.RadioButton
    Friend WithEvents LeaPreLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FltLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FltCpy As System.Windows.Forms.RadioButton
    Friend WithEvents FltDro As System.Windows.Forms.RadioButton
    Friend WithEvents FltRec As System.Windows.Forms.RadioButton
    Friend WithEvents VarGrd As System.Windows.Forms.DataGridView
    Friend WithEvents VarBar As System.Windows.Forms.ToolStrip
    Friend WithEvents VarAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents VarDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents VarSrt As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A ToolStripSeparator takes no clicks or input and only divides the neighbouring buttons on
    ''' the strip visually, even though it is declared WithEvents like the other controls.
    ''' </summary>
    Friend WithEvents VarOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VarGet As System.Windows.Forms.ToolStripButton
    Friend WithEvents VarTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VarPrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReaWrn As System.Windows.Forms.Label
    Friend WithEvents CmdBar As System.Windows.Forms.ToolStrip
    Friend WithEvents CmdAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdGrd As System.Windows.Forms.DataGridView
    Friend WithEvents CmdClr As System.Windows.Forms.ToolStripButton
    Friend WithEvents PatNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatFrm As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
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
    Friend WithEvents DocFrm As System.Windows.Forms.GroupBox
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
    ''' In a DataGridViewComboBoxColumn, a cell value that matches none of the column's items raises
    ''' the grid's DataError event when the cell is formatted or painted. Values loaded into this
    ''' column therefore have to be among its items, unlike the free text allowed in the _Value text
    ''' column beside it.
    ''' </summary>
    Friend WithEvents _Variable As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents _Value As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' NumericUpDown keeps its Value as a Decimal, clamped between its Minimum and Maximum. Code
    ''' that treats the setting as a whole number needs an explicit conversion.
    ''' </summary>
    Friend WithEvents HtmImg As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' A Dim at class level is Private. These Strings are Nothing until they are assigned; IsInit
    ''' starts True (the form is loading) and VarChg False.
    ''' </summary>
    Dim AppPth As String
    ''' <summary>
    ''' Because it has an initializer, IsInit is already True once MyBase.New returns, before the
    ''' rest of the constructor runs. Any handler that fires during construction or loading
    ''' therefore sees it as True.
    ''' </summary>
    Dim IsInit As Boolean = True
    Dim VarFil As String
    Dim VarChg As Boolean
End Class
