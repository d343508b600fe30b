' The form edits an annotation's field in two steps that share FldOid. ObjSel picks the object and
' reads the field stored under "TEXT" in the ACAD_FIELD dictionary of its extension dictionary. It
' then fills in the code and its value and enables Accept. Accept builds a new field from the
' edited code, evaluates it and sets it on the object.
Imports Teigha.DatabaseServices

''' <summary>
''' Edits the field of an annotation: Select picks the annotation (nested objects too), its field
''' code is shown to edit with the value it gives, and OK sets the edited code as the annotation's
''' field, evaluated.
''' </summary>
Public Class FldEditor

    Private ObjKey As String = "AnnFldEdt"
    Private FldOid As ObjectId = ObjectId.Null

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        Using MyTrans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' FldOid is set only in the same step that enables Accept, once a selected object with
            ' fields has been read.
            Dim AncObj As Entity = MyTrans.GetObject(FldOid, OpenMode.ForWrite)
            Dim NewFld As New Field(FldTxt.Text)
            NewFld.Evaluate()
            AncObj.SetField(NewFld)
            ' The new field is added to the transaction after it is set, so the commit stores it
            ' with the annotation.
            MyTrans.AddNewlyCreatedDBObject(NewFld, True)
            MyTrans.Commit()
        End Using
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        ' The form is hidden so the pick can be made in the drawing. Every path through the method
        ' reaches Me.Show again.
        Me.Hide()
        Dim PmtRes As Bricscad.EditorInput.PromptNestedEntityResult = ActEdt.GetNestedEntity(New Bricscad.EditorInput.PromptNestedEntityOptions(vbCrLf & "DS> Select Annotation Object:"))
        If PmtRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Using MyTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim AncObj As Entity = MyTrans.GetObject(PmtRes.ObjectId, OpenMode.ForRead)
                If AncObj.HasFields Then
                    Dim ExtDic As DBDictionary = MyTrans.GetObject(AncObj.ExtensionDictionary, OpenMode.ForRead)
                    Dim FldDic As DBDictionary = MyTrans.GetObject(ExtDic.GetAt("ACAD_FIELD"), OpenMode.ForRead)
                    Dim CurFld As Field = MyTrans.GetObject(FldDic.GetAt("TEXT"), OpenMode.ForRead)
                    FldOid = PmtRes.ObjectId
                    FldTxt.Text = CurFld.GetFieldCode
                    ValTxt.Text = CurFld.GetStringValue
                    Accept.Enabled = True
                Else
                    EchoString(ActEdt, "DS> Selected Object Has No Fields !!!", True)
                End If
                MyTrans.Commit()
            End Using
        End If
        Me.Show()
    End Sub

    Private Sub FldTxt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FldTxt.TextChanged
        ' The value the edited code gives, shown as it is typed.
        Dim TstFld As New Field(FldTxt.Text)
        ' The test field is never added to a database and only gives the preview value.
        TstFld.Evaluate()
        ValTxt.Text = TstFld.GetStringValue
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then
            SetDark(Me, AppUseBlu)
        End If
    End Sub

End Class
