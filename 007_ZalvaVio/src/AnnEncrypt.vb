' Lets the user pick annotations, then on OK replaces each picked text with its encrypted or
' decrypted form, depending on ModEnc. ObjSel_Click fills OidCol, and Accept_Click runs every text
' in OidCol through EncryptText or DecryptText with the PasTxt password inside one transaction.
' Both functions share the byte layout fixed by KeyLen, VecLen and SalLen, so a change to one must
' be matched in the other.
Imports System.Security.Cryptography
Imports Teigha.DatabaseServices

''' <summary>
''' Encrypts the texts of the picked annotations with a password, or decrypts them again: each text
''' becomes the Base64 of its salt, vector and AES cipher, made from the password given here.
''' </summary>
Public Class AnnEncrypt

    Private ObjKey As String = "AnnEncTxt"
    ''' <summary>
    ''' Replaced only by a non-empty pick; an empty pick leaves the earlier list in place.
    ''' </summary>
    Private OidCol As New List(Of ObjectId)

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        If Not IsValid(PasTxt.Text) Then
            MsgBox("No Password Given !", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        Dim ErrCnt As Integer = 0
        Using MyTrans As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each ObjOid As ObjectId In OidCol
                Dim AncObj As Entity = MyTrans.GetObject(ObjOid, OpenMode.ForWrite)
                Dim OldTxt As String = GetText(AncObj, True)
                Try
                    ' Encrypting an already encrypted text wraps it again, and each wrapping then
                    ' needs its own decrypt pass with its password.
                    SetText(AncObj, If(ModEnc.Checked, EncryptText(OldTxt, PasTxt.Text), DecryptText(OldTxt, PasTxt.Text)))
                Catch ex As System.Exception
                    ' A text that was not encrypted, or not with this password, stays as it is.
                    ErrCnt += 1
                End Try
            Next
            ' Commit runs even when some objects failed, so the objects that succeeded keep their
            ' new text.
            MyTrans.Commit()
        End Using
        If ErrCnt > 0 Then EchoString(ActEdt, "DS> (" & ErrCnt.ToString & ") Objects Could Not Be Decrypted !!!", True)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        Me.Hide()
        Dim SelLst As List(Of ObjectId) = AnnCmdUtils.SelectAnnotation()
        If SelLst.Count > 0 Then
            OidCol = SelLst
            ObjRes.Text = "(" & Format(OidCol.Count) & ") " & "Objects Selected"
            Accept.Enabled = True
        End If
        Me.Show()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then
            SetDark(Me, AppUseBlu)
        End If
        ObjRes.Text = ""
    End Sub

    ''' <summary>The AES key and vector sizes in bytes, and the password's salt size.</summary>
    Private Const KeyLen As Integer = 32, VecLen As Integer = 16, SalLen As Integer = 16

    Private Shared Function EncryptText(ByVal PlnTxt As String, ByVal PasStr As String) As String
        ' A fresh random salt and vector for each text make the output differ every time the same
        ' text is encrypted with the same password.
        Dim SalByt(SalLen - 1) As Byte
        Using RndGen As RandomNumberGenerator = RandomNumberGenerator.Create
            RndGen.GetBytes(SalByt)
        End Using
        Using KeyGen As New Rfc2898DeriveBytes(PasStr, SalByt, 10000), AesAlg As Aes = Aes.Create
            AesAlg.Key = KeyGen.GetBytes(KeyLen)
            AesAlg.GenerateIV()
            Dim PlnByt() As Byte = System.Text.Encoding.UTF8.GetBytes(PlnTxt)
            Dim CipByt() As Byte = AesAlg.CreateEncryptor.TransformFinalBlock(PlnByt, 0, PlnByt.Length)
            ' The layout is 16 salt bytes, then 16 vector bytes, then the cipher. For example, a
            ' 5-byte text pads to one 16-byte block under the default padding, giving 48 bytes and
            ' 64 Base64 characters.
            Return System.Convert.ToBase64String(SalByt.Concat(AesAlg.IV).Concat(CipByt).ToArray)
        End Using
    End Function

    Private Shared Function DecryptText(ByVal EncTxt As String, ByVal PasStr As String) As String
        ' Text that is not Base64 throws here. A wrong password almost always fails the padding
        ' check in TransformFinalBlock and throws as well, and Accept_Click counts either case as
        ' an error.
        Dim AllByt() As Byte = System.Convert.FromBase64String(EncTxt)
        Using KeyGen As New Rfc2898DeriveBytes(PasStr, AllByt.Take(SalLen).ToArray, 10000), AesAlg As Aes = Aes.Create
            AesAlg.Key = KeyGen.GetBytes(KeyLen)
            AesAlg.IV = AllByt.Skip(SalLen).Take(VecLen).ToArray
            Dim CipByt() As Byte = AllByt.Skip(SalLen + VecLen).ToArray
            Return System.Text.Encoding.UTF8.GetString(AesAlg.CreateDecryptor.TransformFinalBlock(CipByt, 0, CipByt.Length))
        End Using
    End Function

End Class
