''' <summary>
''' Maps each button of an on-screen pad to one fixed string and forwards it to the editor returned
''' by SupExtEditor.ActEdt. Each handler asks for that editor at click time, so input goes to
''' whichever editor ActEdt reports then, and the form holds no state of its own. All handlers pass
''' the same three flags, True, False, True, to SendCommand, so the buttons differ only in the
''' string sent: symbols on the R buttons, and digits, arithmetic signs, a dot, backspace and
''' carriage return on the N buttons.
''' </summary>
Public Class DisFltNumPad
    Private Sub RA_Click(sender As Object, e As EventArgs) Handles RA.Click
        ' ActEdt is called inside the handler rather than cached, so the character goes to
        ' whichever editor ActEdt returns at the moment of the click; the trailing flags match
        ' every other handler here, so a new button should copy them unchanged.
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "@", True, False, True)
    End Sub

    Private Sub RF_Click(sender As Object, e As EventArgs) Handles RF.Click
        ' A single quote needs no escaping inside a string literal, unlike the double quote sent
        ' by RI.
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "'", True, False, True)
    End Sub

    Private Sub RI_Click(sender As Object, e As EventArgs) Handles RI.Click
        ' The doubled quote inside the literal is Visual Basic's escape, so this sends a single
        ' double-quote character, not two.
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), """", True, False, True)
    End Sub

    Private Sub RC_Click(sender As Object, e As EventArgs) Handles RC.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), ",", True, False, True)
    End Sub

    Private Sub RL_Click(sender As Object, e As EventArgs) Handles RL.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "<", True, False, True)
    End Sub

    Private Sub NB_Click(sender As Object, e As EventArgs) Handles NB.Click
        ' vbBack is the backspace control character, so the "B" button removes the last typed
        ' character instead of inserting text.
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), vbBack, True, False, True)
    End Sub

    Private Sub NF_Click(sender As Object, e As EventArgs) Handles NF.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "/", True, False, True)
    End Sub

    Private Sub NA_Click(sender As Object, e As EventArgs) Handles NA.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "*", True, False, True)
    End Sub

    Private Sub NM_Click(sender As Object, e As EventArgs) Handles NM.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "-", True, False, True)
    End Sub

    ''' <summary>
    ''' Each digit button sends its digit as a one-character string; N0 through N9 follow the same
    ''' pattern, so only the literal changes between them.
    ''' </summary>
    Private Sub N0_Click(sender As Object, e As EventArgs) Handles N0.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "0", True, False, True)
    End Sub

    Private Sub N1_Click(sender As Object, e As EventArgs) Handles N1.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "1", True, False, True)
    End Sub

    Private Sub N2_Click(sender As Object, e As EventArgs) Handles N2.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "2", True, False, True)
    End Sub

    Private Sub N3_Click(sender As Object, e As EventArgs) Handles N3.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "3", True, False, True)
    End Sub

    Private Sub N4_Click(sender As Object, e As EventArgs) Handles N4.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "4", True, False, True)
    End Sub

    Private Sub N5_Click(sender As Object, e As EventArgs) Handles N5.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "5", True, False, True)
    End Sub

    Private Sub N6_Click(sender As Object, e As EventArgs) Handles N6.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "6", True, False, True)
    End Sub

    Private Sub N7_Click(sender As Object, e As EventArgs) Handles N7.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "7", True, False, True)
    End Sub

    Private Sub N8_Click(sender As Object, e As EventArgs) Handles N8.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "8", True, False, True)
    End Sub

    Private Sub N9_Click(sender As Object, e As EventArgs) Handles N9.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "9", True, False, True)
    End Sub

    Private Sub ND_Click(sender As Object, e As EventArgs) Handles ND.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), ".", True, False, True)
    End Sub

    Private Sub NP_Click(sender As Object, e As EventArgs) Handles NP.Click
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), "+", True, False, True)
    End Sub

    Private Sub NE_Click(sender As Object, e As EventArgs) Handles NE.Click
        ' vbCr is a carriage return, so the "E" button acts as Enter and submits whatever has
        ' been typed so far.
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), vbCr, True, False, True)
    End Sub
End Class
