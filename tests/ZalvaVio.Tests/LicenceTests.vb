Imports ZalvaVio

Public Class LicenceTests
  ''' <summary>With no zalvavio.lic beside the plug-in the gate refuses and says so.</summary>
  <Fact>
  Public Sub GateRefusesWithoutLicence()
    Dim Dwg As New Drawing
    Dim Ok As Boolean = True
    Dim Out As String = Drawing.Feed("", Sub() Ok = SupExtLicense.SysLicValidate(0))
    Assert.False(Ok)
    Assert.Contains("No ZalvaVio licence found", Out)
  End Sub

  ''' <summary>A licence file in the updater's form (24 characters) is not taken as a ZalvaVio licence: no key is to be had.</summary>
  <Fact>
  Public Sub GateRefusesCodeItCannotCheck()
    Dim Dwg As New Drawing
    Dim LicFil As String = Path.Combine(Path.GetDirectoryName(GetType(SupExtLicense).Assembly.Location), "zalvavio.lic")
    Using Wr As New BinaryWriter(File.Open(LicFil, FileMode.Create))
      For Each C As Char In New String("A"c, 24)
        Wr.Write(CSng(AscW(C) * 10000.0))
      Next
    End Using
    Try
      Dim Ok As Boolean = True
      Dim Out As String = Drawing.Feed("", Sub() Ok = SupExtLicense.SysLicValidate(0))
      Assert.False(Ok)
      Assert.Contains("is not a valid ZalvaVio licence", Out)
    Finally
      File.Delete(LicFil)
    End Try
  End Sub
End Class
