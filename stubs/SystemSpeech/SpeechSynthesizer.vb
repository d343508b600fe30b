' Stand-in for the speech engine (System.Speech): this machine has no speech engine or sound device,
' so the text is said on standard output. Only the types and members that ZalvaVio calls.
Namespace System.Speech.Synthesis

    ''' <summary>The synthesizer's state: this one is always ready.</summary>
    Public Enum SynthesizerState
        Ready
    End Enum

    ''' <summary>Says a text on standard output.</summary>
    Public Class SpeechSynthesizer
        Public ReadOnly Property State As SynthesizerState = SynthesizerState.Ready
        ''' <summary>Speed on the -10..10 scale.</summary>
        Public Property Rate As Integer
        ''' <summary>Loudness on the 0..100 scale.</summary>
        Public Property Volume As Integer

        ''' <summary>Says the text at once, as one line on standard output.</summary>
        Public Sub SpeakAsync(textToSpeak As String)
            Console.WriteLine(textToSpeak)
        End Sub
    End Class

End Namespace
