' Stand-in for the maker's support library DotNetSupp (not to be had): GenForms, the form and
' list helpers that ZalvaVio calls.
Imports System.Drawing
Imports System.Windows.Forms

Public Module GenForms

    ''' <summary>
    ''' Gives the form and every control on it the dark theme: dark gray backgrounds (dark blue
    ''' ones with UseBlue) and light text, grids, menus and tool strips included.
    ''' </summary>
    Public Sub SetDark(ByVal Frm As Control, ByVal UseBlue As Boolean)
        Dim BckCol As Color = If(UseBlue, Color.FromArgb(30, 36, 48), Color.FromArgb(45, 45, 48))
        Dim BoxCol As Color = If(UseBlue, Color.FromArgb(22, 27, 36), Color.FromArgb(30, 30, 30))
        Dim TxtCol As Color = Color.FromArgb(230, 230, 230)
        DarkControl(Frm, BckCol, BoxCol, TxtCol)
    End Sub

    Private Sub DarkControl(ByVal Ctl As Control, ByVal BckCol As Color, ByVal BoxCol As Color, ByVal TxtCol As Color)
        Select Case True
            Case TypeOf Ctl Is DataGridView
                Dim Grd As DataGridView = CType(Ctl, DataGridView)
                Grd.EnableHeadersVisualStyles = False
                Grd.BackgroundColor = BckCol
                Grd.GridColor = Color.FromArgb(90, 90, 90)
                Grd.DefaultCellStyle.BackColor = BoxCol
                Grd.DefaultCellStyle.ForeColor = TxtCol
                Grd.ColumnHeadersDefaultCellStyle.BackColor = BckCol
                Grd.ColumnHeadersDefaultCellStyle.ForeColor = TxtCol
                Grd.RowHeadersDefaultCellStyle.BackColor = BckCol
                Grd.RowHeadersDefaultCellStyle.ForeColor = TxtCol
            Case TypeOf Ctl Is TextBoxBase, TypeOf Ctl Is ListBox, TypeOf Ctl Is ComboBox,
                 TypeOf Ctl Is TreeView, TypeOf Ctl Is ListView, TypeOf Ctl Is NumericUpDown
                Ctl.BackColor = BoxCol
                Ctl.ForeColor = TxtCol
            Case TypeOf Ctl Is ToolStrip
                Dim TooStr As ToolStrip = CType(Ctl, ToolStrip)
                TooStr.BackColor = BckCol
                TooStr.ForeColor = TxtCol
                For Each Itm As ToolStripItem In TooStr.Items
                    DarkItem(Itm, BckCol, TxtCol)
                Next
            Case Else
                Ctl.BackColor = BckCol
                Ctl.ForeColor = TxtCol
        End Select
        For Each Chl As Control In Ctl.Controls
            DarkControl(Chl, BckCol, BoxCol, TxtCol)
        Next
    End Sub

    Private Sub DarkItem(ByVal Itm As ToolStripItem, ByVal BckCol As Color, ByVal TxtCol As Color)
        Itm.BackColor = BckCol
        Itm.ForeColor = TxtCol
        If TypeOf Itm Is ToolStripDropDownItem Then
            For Each SubItm As ToolStripItem In CType(Itm, ToolStripDropDownItem).DropDownItems
                DarkItem(SubItm, BckCol, TxtCol)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selects every item of the list box.
    ''' </summary>
    Public Sub SelectAll(ByVal Lst As ListBox)
        Lst.BeginUpdate()
        For I As Integer = 0 To Lst.Items.Count - 1
            Lst.SetSelected(I, True)
        Next
        Lst.EndUpdate()
    End Sub

    ''' <summary>
    ''' Clears the selection of the list box.
    ''' </summary>
    Public Sub SelectNone(ByVal Lst As ListBox)
        Lst.ClearSelected()
    End Sub

    ''' <summary>
    ''' Selects the items that were not selected and clears the others.
    ''' </summary>
    Public Sub SelectInvert(ByVal Lst As ListBox)
        Lst.BeginUpdate()
        For I As Integer = 0 To Lst.Items.Count - 1
            Lst.SetSelected(I, Not Lst.GetSelected(I))
        Next
        Lst.EndUpdate()
    End Sub

    ''' <summary>
    ''' Selects the word at the caret of the text box (letters, digits, apostrophes) and returns it;
    ''' "" when the caret stands on no word.
    ''' </summary>
    Public Function SelectWord(ByVal Box As TextBoxBase) As String
        Dim Txt As String = Box.Text
        If Txt.Length = 0 Then Return ""
        Dim Pos As Integer = Math.Min(Box.SelectionStart, Txt.Length)
        Dim IsWrd As Func(Of Char, Boolean) = Function(C) Char.IsLetterOrDigit(C) OrElse C = "'"c
        If Pos = Txt.Length OrElse Not IsWrd(Txt(Pos)) Then
            If Pos > 0 AndAlso IsWrd(Txt(Pos - 1)) Then Pos -= 1 Else Return ""
        End If
        Dim Beg As Integer = Pos
        Do While Beg > 0 AndAlso IsWrd(Txt(Beg - 1))
            Beg -= 1
        Loop
        Dim Fin As Integer = Pos
        Do While Fin < Txt.Length AndAlso IsWrd(Txt(Fin))
            Fin += 1
        Loop
        Box.Select(Beg, Fin - Beg)
        Return Txt.Substring(Beg, Fin - Beg)
    End Function

    ''' <summary>
    ''' Every node of the tree, each parent before its children, in display order.
    ''' </summary>
    Public Function GetAllNodes(ByVal Tre As TreeView) As List(Of TreeNode)
        Dim Res As New List(Of TreeNode)
        Dim AddNodes As Action(Of TreeNodeCollection) = Nothing
        AddNodes = Sub(Nds As TreeNodeCollection)
                       For Each Nod As TreeNode In Nds
                           Res.Add(Nod)
                           AddNodes(Nod.Nodes)
                       Next
                   End Sub
        AddNodes(Tre.Nodes)
        Return Res
    End Function

    ''' <summary>
    ''' Tree view helpers.
    ''' </summary>
    Public NotInheritable Class TreeViewExt

        Private Sub New()
        End Sub

        ' The nodes whose tick box is off, for each tree that has any.
        Private Shared ReadOnly HidNod As New Runtime.CompilerServices.ConditionalWeakTable(Of TreeView, HashSet(Of TreeNode))

        ''' <summary>
        ''' Takes the tick box away from one node of a tree with CheckBoxes: the node is unticked
        ''' and can no longer be ticked. (Without the Windows tree view messages the box itself
        ''' is still drawn; it just stays empty.) A node not yet in a tree is left alone.
        ''' </summary>
        Public Shared Sub HideCheckBox(ByVal Nod As TreeNode)
            If Nod Is Nothing OrElse Nod.TreeView Is Nothing Then Exit Sub
            Dim Tre As TreeView = Nod.TreeView
            Dim HidSet As HashSet(Of TreeNode) = Nothing
            If Not HidNod.TryGetValue(Tre, HidSet) Then
                HidSet = New HashSet(Of TreeNode)
                HidNod.Add(Tre, HidSet)
                AddHandler Tre.BeforeCheck, Sub(Snd As Object, Evt As TreeViewCancelEventArgs)
                                                If Evt.Node IsNot Nothing AndAlso HidSet.Contains(Evt.Node) AndAlso Not Evt.Node.Checked Then Evt.Cancel = True
                                            End Sub
            End If
            Nod.Checked = False
            HidSet.Add(Nod)
        End Sub

    End Class

End Module
