' Numbers annotation objects one pick at a time, using a prefix, start value, increment, repeat
' count and decimal places typed on the form. Accept hides the form and loops on nested picks,
' writing each label into the chosen entity in its own transaction until a pick does not return
' OK. Closing the form by either button saves the field values to the registry, and Load restores
' them the next time.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime


Public Class AnnIncrFill

    ''' <summary>
    ''' Serves as the registry key for the saved fields and as the help topic.
    ''' </summary>
    Private ObjKey As String = "AnnIncFil"

#Region "Command Handlers"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click

        FormHide(ActEdt, Me, False)
        EchoString(ActEdt, "DS> Pick multiple annotation objects in order desired ...", True)

        ' *** performed as a loop, until no more selected objects
        Dim lnNum As Integer = 0
        Dim lbDon As Boolean = False
        Dim lcTxt As String = BegTxt.Text
        ' For example, DecTxt "2" gives the fixed-point format "F2".
        Dim lcFmt As String = "F" & DecTxt.Text

        While lbDon = False

            '*** create label and format appropriately
            Dim lcLab As String = ""
            ' With prefix "P-" and start "1" this gives "P-1.00". A non-numeric start is used as
            ' is and is never incremented.
            If IsNumeric(lcTxt) Then
                lcLab = PreTxt.Text & CDbl(lcTxt).ToString(lcFmt) & SufTxt.Text
            Else
                lcLab = PreTxt.Text & lcTxt & SufTxt.Text
            End If

            ' *** pick annotation object
            Dim lePmp As PromptNestedEntityOptions = New PromptNestedEntityOptions("" & vbCrLf & "DS> Select annotation for (" & lcLab & "):")
            Dim leDia As List(Of TypedValue) = New List(Of TypedValue)
            leDia.Add(New TypedValue(DxfCode.Start, "ATTDEF,DIMENSION,INSERT,LEADER,MULTILEADER,MTEXT,TEXT,TOLERANCE"))

            '*** get selection
            Dim loRes As PromptEntityResult = ActEdt.GetNestedEntity(lePmp)

            '*** process
            If loRes.Status = PromptStatus.OK Then
                Using loTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    ' The entity must be open for write so the new text can be stored, and Commit
                    ' keeps it.
                    Dim loEnt = DirectCast(loRes.ObjectId.GetObject(OpenMode.ForWrite), Entity)
                    loEnt.SetText(lcLab)
                    loTrn.Commit()
                End Using

                ' For example, with RepTxt "2" and IncTxt "1", two picks get 1, then two get 2. If
                ' RepTxt is 0 or negative, lnNum never matches it and the value stays fixed.
                lnNum += 1
                If lnNum = ToInteger(RepTxt.Text) Then
                    If IsNumeric(lcTxt) Then lcTxt = CDbl(lcTxt) + ToSingle(IncTxt.Text)
                    lnNum = 0
                End If

            Else
                ' A cancel or any other non-OK result ends the loop.
                lbDon = True
            End If

        End While

        ' Closing raises FormClosing, which saves the fields.
        Me.Close()

    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        '*** save free field values for next usage
        RegPutValue("ZalvaVio", ObjKey, "PreTxt", PreTxt.Text)
        RegPutValue("ZalvaVio", ObjKey, "SufTxt", SufTxt.Text)
        RegPutValue("ZalvaVio", ObjKey, "BegTxt", BegTxt.Text)
        RegPutValue("ZalvaVio", ObjKey, "IncTxt", IncTxt.Text)
        RegPutValue("ZalvaVio", ObjKey, "RepTxt", RepTxt.Text)
        RegPutValue("ZalvaVio", ObjKey, "DecTxt", DecTxt.Text)
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        '*** set theme
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

        '*** set free field values to last used
        PreTxt.Text = RegGetValue("ZalvaVio", ObjKey, "PreTxt", "")
        SufTxt.Text = RegGetValue("ZalvaVio", ObjKey, "SufTxt", "")
        ' These defaults apply only when nothing has been saved yet.
        BegTxt.Text = RegGetValue("ZalvaVio", ObjKey, "BegTxt", "1")
        IncTxt.Text = RegGetValue("ZalvaVio", ObjKey, "IncTxt", "1")
        RepTxt.Text = RegGetValue("ZalvaVio", ObjKey, "RepTxt", "1")
        DecTxt.Text = RegGetValue("ZalvaVio", ObjKey, "DecTxt", "0")

    End Sub

#End Region

End Class
