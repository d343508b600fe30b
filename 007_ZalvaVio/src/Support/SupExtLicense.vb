Imports System.IO

''' <summary>
''' The licence gate that nearly every command passes first. The licence is the file that the updater
''' writes beside the plug-in (zalvavio.lic), read as the updater reads it: one single per character of
''' the 24-character licence code, stored times 10000. The code is the maker's licence in its encrypted
''' form; whether it is a ZalvaVio licence shows only once it is decrypted with the maker's key, and no
''' key is to be had here, so no code is taken as a ZalvaVio licence and the gate refuses.
''' </summary>
Public Module SupExtLicense
  Private Const LicNam As String = "zalvavio.lic"

  ''' <summary>The licence code held by the file, or Nothing when there is none or it is no 24-character code.</summary>
  Private Function LicCodeRead(ByVal LicFil As String) As String
    If Not File.Exists(LicFil) Then Return Nothing
    Dim Eval As String = ""
    Try
      Using Reader As New BinaryReader(File.Open(LicFil, FileMode.Open, FileAccess.Read))
        For K As Integer = 0 To CInt(Math.Round(Reader.BaseStream.Length / 4 - 1))
          Eval &= Chr(CInt(Math.Round(Reader.ReadSingle() * 0.0001)))
        Next
        Reader.Close()
      End Using
    Catch Exc As System.Exception
      Return Nothing
    End Try
    If Eval.Length <> 24 Then Return Nothing
    Return Eval
  End Function

  ''' <summary>True when the command may run under the plug-in's licence; otherwise says why on the command line.</summary>
  Public Function SysLicValidate(ByVal LicLvl As Integer) As Boolean
    Dim LicFil As String = Path.Combine(My.Application.Info.DirectoryPath, LicNam)
    If LicCodeRead(LicFil) Is Nothing Then
      EchoString(ActEdt, "DS> No ZalvaVio licence found [" & LicFil & "], command cancelled !!!", True)
      Return False
    End If
    EchoString(ActEdt, "DS> Licence [" & LicFil & "] is not a valid ZalvaVio licence, command cancelled !!!", True)
    Return False
  End Function
End Module
