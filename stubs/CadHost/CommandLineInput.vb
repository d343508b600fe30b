' CAD host stand-in: the command line's input line. Text that the plug-in sends to the command
' line (SendStringToExecute) is typed there key by key: Enter (CR or LF) enters the line typed so
' far, backspace (Chr(8)) takes back its last character, Esc (Chr(27)) clears it. The stand-in has
' no live command line to keep a line in, so a line typed and not entered is entered after the
' current command, with the lines queued.
Namespace CadHost

  Partial Public NotInheritable Class Host
    Private Shared ReadOnly _typed As New System.Text.StringBuilder

    ''' <summary>Types text on the command line; each line entered joins the queue.</summary>
    Private Shared Sub TypeIn(text As String)
      For Each c As Char In text
        Select Case c
          Case ControlChars.Cr, ControlChars.Lf : EnterTyped()
          Case ControlChars.Back : If _typed.Length > 0 Then _typed.Length -= 1
          Case ChrW(27) : _typed.Clear()
          Case Else : _typed.Append(c)
        End Select
      Next
    End Sub

    ''' <summary>Enters the line typed so far (a blank one is dropped).</summary>
    Private Shared Sub EnterTyped()
      If _typed.ToString.Trim <> "" Then _queue.Enqueue(_typed.ToString.Trim)
      _typed.Clear()
    End Sub
  End Class

End Namespace
