Imports System.Runtime.InteropServices
Imports DotNetSupp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DwgProcess
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BlocksCntCpy As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlocksCntSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlocksCntPrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlocksCntTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlocksCntExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlocksCntWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlocksCntGrd As System.Windows.Forms.DataGridView
    Friend WithEvents BlkCntNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BlkCntTot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RedBar As System.Windows.Forms.ToolStrip
    Friend WithEvents RedNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RedAtt As System.Windows.Forms.ToolStripButton
    Friend WithEvents BotLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RedWid As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedPos As System.Windows.Forms.ToolStripButton

#Region "   Form Variables"

    ''' <summary>
    ''' Dim at class level makes these fields Private. They are shared by every partial file of
    ''' DwgProcess but hidden from other classes, unlike the Friend controls above. Strings start as
    ''' Nothing, Booleans as False and Integers as 0.
    ''' </summary>
    Dim DwgFil As String
    Dim VarFil As Boolean

    Dim IsInit As Boolean
    ''' <summary>
    ''' Both Booleans start False, so processing counts as inactive until one of them is set.
    ''' </summary>
    Dim IsProc As Boolean           'command processing
    ''' <summary>
    ''' Both counters start at 0 and are plain Integer fields, so neither one is reset unless it is
    ''' assigned again.
    ''' </summary>
    Dim FilCtr As Integer           'total files processed
    Dim FilTot As Integer           'total files to process

    ''' <summary>
    ''' Reference-type fields declared with Dim start as Nothing, not as empty collections. Reading
    ''' Count or calling Add on one that was never assigned throws NullReferenceException instead of
    ''' behaving as empty.
    ''' </summary>
    Dim ExcLst As New List(Of String)
    Dim IncLst As New List(Of String)

    Dim PrcAct As Boolean
    Dim LayerRelock As New List(Of String)          'list of locked layers to relock after processing
    ''' <summary>
    ''' Keys stay in the order given by the default string comparer, which is culture-aware and
    ''' case-sensitive. So "Door" and "DOOR" are counted as two separate entries, and "B10" sorts
    ''' before "B2" because the strings are compared one character at a time. Calling Add with a key
    ''' that is already present throws ArgumentException, while assigning through the indexer
    ''' creates the entry or overwrites its count.
    ''' </summary>
    Dim BlocksCntDic As New SortedDictionary(Of String, Integer)     'dictionary BlockName & Count
    Dim BlocksDatLst As New List(Of String)         'dim list of block reference names for category section

    Dim LayerDwgScn As Boolean
    ''' <summary>
    ''' List.Contains and IndexOf compare strings exactly and case-sensitively, and the list accepts
    ''' duplicates, so a name added twice is stored twice and "Walls" does not match "WALLS".
    ''' </summary>
    Dim LayerNamLst As New List(Of String)          'list of layer names

    Dim PropSetKey As String            'property category field key value
    ''' <summary>
    ''' Starts as Nothing until a table is assigned; it holds the fields of one entity at a time, so
    ''' assigning a new table replaces the reference to the previous one.
    ''' </summary>
    Dim PropSetData As DataTable        'current data table of property fields/values for current entity

    Dim RenameDwgScn As Boolean
    ''' <summary>
    ''' Each of these lists is its own field with its own Nothing starting value; creating one does
    ''' not create the others.
    ''' </summary>
    Dim RenameBlkLst As New List(Of String)         'various NAME lists for the renaming of objects
    Dim RenameDimLst As New List(Of String)
    Dim RenameGrpLst As New List(Of String)
    Dim RenameLayLst As New List(Of String)
    Dim RenameLtpLst As New List(Of String)
    Dim RenameLyoLst As New List(Of String)
    Dim RenameTxtLst As New List(Of String)
    Dim RenameUcsLst As New List(Of String)
    Dim RenameVueLst As New List(Of String)

    ''' <summary>
    ''' Starts at 0, which is also the index of the first grid row, so before any assignment the
    ''' value cannot be told apart from a real selection of row 0.
    ''' </summary>
    Dim ReplaceLast As Integer          'previous grid row selected
    ''' <summary>
    ''' Holds a single RepRec, separate from the ReplaceData list below, so changes to this field
    ''' reach the list only if it is stored back into it.
    ''' </summary>
    Dim ReplaceTemp As RepRec           'temp row current
    Dim ReplaceEdit As Boolean          'for grid edit/delete button display logic
    'filter and replace grid data
    Dim ReplaceData As New List(Of RepRec)

    Dim TablesDatLst As New List(Of String) 'dim list of table reference names for category section

#End Region


End Class
