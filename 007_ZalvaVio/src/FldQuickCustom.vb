' Lists the active drawing's custom document properties in a grid, and on Accept turns the
' selected property into a CustomDP field that replaces any fields in an annotation the user
' picks. The grid is refilled from the database summary info when a document is created or becomes
' current, or when the refresh button is clicked. It is cleared when a document is about to be
' destroyed. The format choice and prefix-update option are read from the registry under ObjKey on
' load and written back on dispose, where the document handlers added on load are also removed.
Imports DotNetSupp

Public Class FldQuickCustom

    ''' <summary>
    ''' Serves as both the registry subkey for this form's settings and the topic key passed to
    ''' ShowHelp.
    ''' </summary>
    Private ObjKey As String = "AnnFldCus"
    ''' <summary>
    ''' The annotation is picked before the grid cell is checked, so with no row selected the pick
    ''' is made and then discarded.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ''-----| Activate the Window
        AppActivate(Caption(ActEdt))
        ''-----| Acquire an Annotation
        Dim ID As Bricscad.EditorInput.PromptNestedEntityResult = ActEdt.GetNestedEntity(New Bricscad.EditorInput.PromptNestedEntityOptions(vbCrLf & "DS> Existing Annotation:"))
        ''-----| Check for Success
        If ID.Status <> Bricscad.EditorInput.PromptStatus.OK Then Exit Sub
        ''-----| A Field must be Selected
        If WrkGrd.CurrentCell Is Nothing Then Exit Sub
        ''-----| Get the Requested Value Selected
        Dim TxtVal As String = WrkGrd.Rows(WrkGrd.CurrentCell.RowIndex).Cells(0).Value
        Dim Fld As String = ""
        ''-----| Create the Field Code
        If FldFmt.SelectedIndex < 1 Then
            FLD = "%<\AcVar CustomDP." & TxtVal & ">%"
        Else
            FLD = "%<\AcVar CustomDP." & TxtVal & " \f " & InQuotes("%tc" & FldFmt.SelectedIndex.ToString, """") & ">%"
        End If
        ' The prefix and suffix stay literal text around the field code, giving prefix, evaluated
        ' value, suffix in the annotation.
        FLD = PreStr.Text & FLD & SufStr.Text
        ' The lock is held for the whole transaction so the picked entity can be opened for write.
        Using ActDoc.LockDocument
            ''-----| Begin a Transaction
            Using TR As Teigha.DataBaseServices.Transaction = ActDbs.TransactionManager.StartTransaction
                ''-----| Get the Annotation
                Dim OE As Teigha.DataBaseServices.Entity = ID.ObjectId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                ''-----| Has Field, remove it
                If OE.HasFields Then
                    ' Existing fields are reached through the extension dictionary, ACAD_FIELD
                    ' then TEXT; that parent field's children are erased so old field codes are
                    ' not left beside the new one.
                    Dim ExtDictID As Teigha.DataBaseServices.ObjectId = OE.ExtensionDictionary
                    ExtDictID = CType(ExtDictID.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.DBDictionary).GetAt("ACAD_FIELD")
                    ExtDictID = CType(ExtDictID.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.DBDictionary).GetAt("TEXT")
                    For Each AcadF As Teigha.DataBaseServices.Field In CType(ExtDictID.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DataBaseServices.Field).GetChildren
                        Using AcadFD As Teigha.DataBaseServices.Field = AcadF
                            AcadFD.UpgradeOpen()
                            AcadFD.Erase()
                        End Using
                    Next
                End If
                ''-----| Create a Field
                Dim NewFld As Teigha.DataBaseServices.Field = New Teigha.DataBaseServices.Field(FLD)
                ' Evaluating before attaching lets the annotation show the property value rather
                ' than the raw code.
                NewFld.Evaluate()
                ''-----| Add it to the Annotation
                OE.SetField(NewFld)
                ''-----| The Transaction will handle the field entry
                TR.AddNewlyCreatedDBObject(NewFld, True)
                ''-----| Instructions Carried Out
                TR.Commit()
            End Using
        End Using
        ' Returns the command line to its normal prompt after the edit.
        ShowPrompt(ActEdt)
    End Sub

    Private Sub DocActivated(sender As Object, e As Bricscad.ApplicationServices.DocumentCollectionEventArgs)
        DisplayData()
    End Sub
    Private Sub DocCreated(sender As Object, e As Bricscad.ApplicationServices.DocumentCollectionEventArgs)
        ' Creation events without a document are ignored.
        If e.Document Is Nothing Then Exit Sub
        DisplayData()
    End Sub
    Private Sub DocDestroyed(sender As Object, e As Bricscad.ApplicationServices.DocumentCollectionEventArgs)
        ' Clearing keeps properties of a closing drawing from being inserted into another.
        WrkGrd.Rows.Clear()
    End Sub

    Private Sub MainForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ''-----| Remember the Settings
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldFmt", FldFmt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreUpd", PreUpd.Checked)
        ''-----| Remove Handlers for this instance
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentCreated, AddressOf DocCreated
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentBecameCurrent, AddressOf DocActivated
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentToBeDestroyed, AddressOf DocDestroyed
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ''-----| Set the Theme
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)
        ''-----| Get the Last Settings
        FldFmt.Text = RegGetValue("ZalvaVio", ObjKey, "FldFmt", "(None)")
        ' Falls back to False when no stored value exists.
        PreUpd.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "PreUpd", False))
        ''-----| Add Document Event Handlers
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentCreated, AddressOf DocCreated
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentBecameCurrent, AddressOf DocActivated
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentToBeDestroyed, AddressOf DocDestroyed
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub WrkGrd_SelectionChanged(sender As Object, e As EventArgs) Handles WrkGrd.SelectionChanged
        ' With PreUpd checked, each new selection replaces the prefix with the property name and a
        ' colon, for example Client: for a row keyed Client.
        If PreUpd.Checked AndAlso WrkGrd.CurrentCell IsNot Nothing Then PreStr.Text = WrkGrd.Rows(WrkGrd.CurrentCell.RowIndex).Cells(0).Value & ":"
    End Sub

    Private Sub DisplayData()
        Using tr As Teigha.DataBaseServices.Transaction = ActDbs.TransactionManager.StartTransaction
            ' Each custom property is a DictionaryEntry; its key goes in column 0, which Accept
            ' and the prefix update read, its value in column 1, and the key is also kept in the
            ' row tag.
            Dim DBSI = New Teigha.DatabaseServices.DatabaseSummaryInfoBuilder(ActDbs.SummaryInfo)
            Dim CI As Integer
            WrkGrd.Rows.Clear()
            For Each itm In DBSI.CustomPropertyTable
                Dim FIL As Collections.DictionaryEntry = itm
                CI = WrkGrd.Rows.Add(FIL.Key, FIL.Value)
                WrkGrd.Rows(CI).Tag = FIL.Key
            Next
            ' Leaving no current cell makes Accept exit until the user picks a row.
            WrkGrd.CurrentCell = Nothing
            tr.Commit()
        End Using
        ' Lets pending UI messages run so the refilled grid repaints.
        DoEvents()
    End Sub


    Private Sub GrdRef_Click(sender As Object, e As EventArgs) Handles GrdRef.Click
        DisplayData()
    End Sub

End Class
