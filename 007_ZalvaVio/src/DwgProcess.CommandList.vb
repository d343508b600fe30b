' Keeps an ordered list of command names on the form. It adds names that are not already listed,
' deletes the selected one, and moves the selected one up or down by copying a neighbour past it
' and then removing the first copy. Choosing a command shows the tab page whose key is an
' underscore plus the command text, unless IsProc is set. Cancel closes the form.
Partial Public Class DwgProcess
    Inherits System.Windows.Forms.Form

#Region "  Form Values  "
#End Region

#Region " Command List "

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
        Return ''End the Button
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        If Not CmdLst.Items.Contains(CmdNam.Text) Then
            CmdLst.Items.Add(CmdNam.Text)
        Else
            MsgBox("Command Already Established", MsgBoxStyle.Exclamation, Text) '' Only one per command
            Return '' End the Button
        End If
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        ' SelectedIndex is -1 when nothing is chosen, so delete then does nothing.
        If CmdLst.SelectedIndex >= 0 Then
            CmdLst.Items.RemoveAt(CmdLst.SelectedIndex)
        End If
        Return
    End Sub

    Private Sub CmdLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLst.SelectedIndexChanged
        ' Selecting "Plot" looks up the tab page keyed "_Plot".
        If Not IsProc Then TabCon.SelectedTab = TabCon.TabPages("_" & CmdLst.Text)
        Return
    End Sub

    Private Sub CmdMdn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMdn.Click
        ' The last item cannot move down. The item below is inserted at the selected position, and
        ' SelectedIndex is read again after that insert to find the extra copy to remove.
        If CmdLst.SelectedIndex >= 0 AndAlso CmdLst.SelectedIndex < CmdLst.Items.Count - 1 Then
            CmdLst.Items.Insert(CmdLst.SelectedIndex, CmdLst.Items(CmdLst.SelectedIndex + 1))
            CmdLst.Items.RemoveAt(CmdLst.SelectedIndex + 1)
        End If
        Return
    End Sub

    Private Sub CmdMup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMup.Click
        ' With [A,B,C] and B selected, A is copied to index 2, giving [A,B,A,C]. Index 0 is then
        ' removed, leaving [B,A,C].
        If CmdLst.SelectedIndex > 0 Then
            CmdLst.Items.Insert(CmdLst.SelectedIndex + 1, CmdLst.Items(CmdLst.SelectedIndex - 1))
            CmdLst.Items.RemoveAt(CmdLst.SelectedIndex - 1)
        End If
        Return
    End Sub


#End Region

End Class
