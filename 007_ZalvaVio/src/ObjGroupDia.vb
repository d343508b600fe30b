Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.Runtime

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Imports DotNetSupp

''' <summary>
''' Dialog for editing the drawing's groups. All changes made through it go into one transaction
''' that Accept commits and closing without OK discards.
''' </summary>
Public Class ObjGroupDia

#Region "Local Variables"
    '
    Dim OrgPsv As Integer = 0
    ''' <summary>
    ''' Stays True while Load assigns the saved settings, so the IncUnn and GrpVar handlers do not
    ''' act on those assignments.
    ''' </summary>
    Dim IsLoad As Boolean = True
    ''' <summary>
    ''' While True, CurrentCellChanged does not rebuild the order list; it is set around row adds
    ''' and until the grid is first filled.
    ''' </summary>
    Dim IsInit As Boolean = True
    '
    Dim DatBas As Database = Nothing
    ''' <summary>
    ''' One transaction spans the whole dialog: started in Load, committed only by Accept and
    ''' disposed on close. Every group change stays pending until OK; disposing without Commit
    ''' discards it.
    ''' </summary>
    Dim TrnAct As Transaction = Nothing
    Dim CurEnt As Entity = Nothing ' If user selects an item within the list, this will store the current entity.
    'https://stackoverflow.com/questions/14030470/how-to-determine-the-variable-name-from-when-formclosing-is-triggered
    '
    Dim ObjKey As String = "ObjGrpMgr"
    '
#End Region

#Region "Form Buttons"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click

        '
        ' Finish up and close form, applying changes

        TrnAct.Commit()
        ' DialogResult is set before Close so FormClosing can tell OK from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()


        '
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click

        '
        ' Restore PickStyle, close form, discard changes (do not commit)

        Application.SetSystemVariable("PICKSTYLE", OrgPsv)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

        '
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        '
        ' Display HTML Help File

        ' Find out the product name (remember, Bricscad is a bit different in some way)
        Dim NamPrd As String = My.Application.Info.ProductName
        ' Now, if we are being launched from a bundle .vlb file, we have to access things differently
        If My.Application.Info.AssemblyName.StartsWith(NamPrd) Then
            If My.Application.Info.DirectoryPath.Contains(".bundle") Then
                ' Deploy the HELP file into a \Help sub-folder under .bundle - A little harder to find, but it works!
                Dim HlpPth As String = My.Application.Info.DirectoryPath
                ' InStrRev gives the 1-based position of the last backslash, so Substring keeps
                ' the path up to and including it: "X\Y.bundle\Contents" becomes
                ' "X\Y.bundle\Help\" plus the product name and ".htm".
                System.Diagnostics.Process.Start(HlpPth.Substring(0, InStrRev(HlpPth, "\")) & "Help\" & NamPrd & ".htm")
            Else
                ' PackageContents file not found, look for HELP file in application folder
                System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\" & NamPrd & ".htm")
            End If
        Else
            ' Because the base class does not use the product name, but instaed the assembly name for the .CHM, I had to add special
            ' handling to support the Auto-Update facility.  It is not pretty - but it works...
            ShowHelp(ActEdt(), ObjKey)
        End If
        '
    End Sub

#End Region

#Region "Form Propogate"

    Private Sub FndNam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FndNam.Click
        '
        ' Select the group(s) the object belongs to - Warning: may take some time if a lot of groups are present, therefore we try to speed this up by temporarily disabling the form

        ' Disable Form (temporarily)
        Me.Enabled = False

        ' Retreive list of group owners
        Dim owners As List(Of String) = ObjGroupOwners(DatBas, TrnAct)

        ' Clear any selected rows
        For x As Integer = 0 To GrpGrd.RowCount - 1
            GrpGrd.Rows(x).Selected = False
        Next

        ' Select rows that contain ownership
        If owners.Count > 0 Then
            For Each owner As String In owners
                For x As Integer = 0 To GrpGrd.RowCount - 1
                    ' Owners are matched on the visible name, which equals the dictionary key
                    ' whenever no rename is pending.
                    If GrpGrd.Item("ColNam", x).Value = owner Then GrpGrd.Rows(x).Selected = True
                Next
            Next
        End If

        ' Enable Form
        Me.Enabled = True

        '
    End Sub

    Private Sub GrpAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpAll.Click
        '
        ' Select All
        For x As Integer = 0 To GrpGrd.RowCount - 1
            GrpGrd.Rows(x).Selected = True
        Next
        '
    End Sub

    Private Sub GrpBak_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpBak.Click
        '
        ' Disable form, backup data, re-enable form
        Me.Enabled = False
        ObjGroupBackup(DatBas, TrnAct)
        Me.Enabled = True

        '
    End Sub

    Private Sub GrpDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpDel.Click
        '
        ' UnGround Selected Groups - Users has to manually remove row it appears!

        If GrpGrd.SelectedRows.Count > 0 Then

            ' Disable Form (temporarily)
            Me.Enabled = False

            ' Rows are gathered first and removed afterwards, since removing them inside the loop
            ' would change SelectedRows while it is being walked.
            Dim lstRow As New List(Of DataGridViewRow)

            For Each row As DataGridViewRow In GrpGrd.SelectedRows

                Dim grpNam As String = GrpGrd.Item("ColNam", row.Index).Value

                ObjGroupUngroup(DatBas, TrnAct, grpNam)

                lstRow.Add(row)

            Next

            lstRow.Reverse()

            For Each dgvRow As DataGridViewRow In lstRow
                GrpGrd.Rows.Remove(dgvRow)
            Next

            ' Enable Form
            Me.Enabled = True
        Else
            MsgBox("Select one or more rows before clicking delete.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
        End If
        '
    End Sub

    Private Sub GrpGrd_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GrpGrd.CellEndEdit
        '
        ' Only Group Name and Description can be edited on this form (Selectable hides item, Locked toggles locked state) everything else is read only!

        Select Case e.ColumnIndex

            Case GrpGrd.Columns("ColNam").Index

                ' Update group name
                Dim NamKey As String = GrpGrd.Item("ColKey", e.RowIndex).Value
                Dim NamNew As String = GrpGrd.Item("ColNam", e.RowIndex).Value
                If NamNew <> NamKey Then
                    Using grpDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForWrite)
                        If grpDct.Contains(NamNew) Then
                            MsgBox("Group Name Already Exists", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
                        Else
                            Try
                                ' Check to see if this is a wildcard (anonymous) group, or a regular one
                                If NamNew <> "*" Then SymbolUtilityServices.ValidateSymbolName(NamNew, False)
                                Using grpObj As Group = TrnAct.GetObject(grpDct.Item(NamKey), OpenMode.ForWrite)
                                    grpObj.Name = NamNew
                                    ' Both cells are read back from the group so the grid shows
                                    ' the name the database actually stored.
                                    GrpGrd.Item("ColKey", e.RowIndex).Value = grpObj.Name ' Set hidden key to current name
                                    GrpGrd.Item("ColNam", e.RowIndex).Value = grpObj.Name
                                    ' A rename can change whether the group is anonymous, so the
                                    ' flag is refreshed.
                                    GrpGrd.Item("ColAno", e.RowIndex).Value = grpObj.IsAnonymous
                                End Using
                            Catch ex As Teigha.Runtime.Exception
                                ' Putting the old name back keeps ColNam equal to the dictionary
                                ' key, which the other handlers use to look groups up.
                                GrpGrd.Item("ColNam", e.RowIndex).Value = NamKey
                                MsgBox("Invalid Group Name", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
                            End Try
                        End If
                    End Using
                End If

            Case GrpGrd.Columns("ColSel").Index ' If user clicks Selectable check box
                ' Update Group Selectable
                Dim NamKey As String = GrpGrd.Item("ColKey", e.RowIndex).Value
                Using grpDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForWrite), grpObj As Group = TrnAct.GetObject(grpDct.Item(NamKey), OpenMode.ForWrite)
                    grpObj.Selectable = GrpGrd.Item("ColSel", e.RowIndex).Value
                End Using
            Case GrpGrd.Columns("ColDes").Index
                ' Update Group Description
                Dim NamKey As String = GrpGrd.Item("ColKey", e.RowIndex).Value
                Using grpDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForWrite), grpObj As Group = TrnAct.GetObject(grpDct.Item(NamKey), OpenMode.ForWrite)
                    grpObj.Description = GrpGrd.Item("ColDes", e.RowIndex).Value
                End Using
        End Select
        '
    End Sub

    Private Sub GrpNon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpNon.Click
        '
        ' Select Nothing
        For x As Integer = 0 To GrpGrd.RowCount - 1
            GrpGrd.Rows(x).Selected = False
        Next
        '
    End Sub

    Private Sub GrpRes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpRes.Click
        '
        ' Disable Form (temporarily), Restore Groups
        Me.Enabled = False
        Me.Hide() ' Hides Form so dialog box may be properly seen - Problem only on Bricscad!
        ObjGroupRestore(DatBas, TrnAct)
        ' Read restored groups into the list
        Using grpDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForRead)
            ' Go through the list of groups and add this to the group grid
            For Each dbObj As DictionaryEntry In grpDct
                Using grp As Group = TrnAct.GetObject(dbObj.Value, OpenMode.ForRead)
                    If Not grp.IsNotAccessible Then
                        Dim nameEq As Boolean = False
                        ' CHECK: Look through list of grid items to see if group is already in the grid.  
                        ' If it is in the grid, then do not add otherwise grid will throw errors.
                        For rowNum As Integer = 0 To GrpGrd.RowCount - 1
                            ' Restore can bring back groups already listed; a row is only added
                            ' when no row has that name.
                            If GrpGrd.Rows(rowNum).Cells("ColNam").Value = grp.Name Then
                                nameEq = True
                            End If
                        Next
                        If Not nameEq Then
                            ' This will happen IncUnn = False AND IncUnn = True
                            IsInit = True
                            ' Values follow the column order: key, name, anonymous, selectable,
                            ' items, description.
                            GrpGrd.Rows.Add(grp.Name, grp.Name, grp.IsAnonymous, grp.Selectable, grp.NumEntities, grp.Description)
                            If Not IncUnn.Checked AndAlso grp.IsAnonymous Then
                                GrpGrd.Rows(GrpGrd.RowCount - 1).Visible = False
                            End If
                            GrpGrd.Item("ColKey", GrpGrd.RowCount - 1).Value = grp.Name
                            IsInit = False
                        End If
                    End If
                End Using
            Next
            '
        End Using
        '
        ' Enable Form
        Me.Enabled = True
        Me.Show() ' Unhide Form to show additional information up to user
        '
    End Sub

    Private Sub GrpGrd_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpGrd.CurrentCellChanged
        '
        ' If one row is selected, build object list

        If (Not IsInit) AndAlso (Not SplCon.Panel2Collapsed) AndAlso (GrpGrd.SelectedRows.Count = 1) AndAlso (Not GrpGrd.CurrentCell Is Nothing) Then
            '
            ' Empty list
            OrdLst.Items.Clear()
            Dim Ors As New ObjectIdCollection
            ' Add the objects to list
            Dim grpNam As String = GrpGrd.Item("ColNam", GrpGrd.CurrentCell.RowIndex).Value
            Dim ent As Entity
            For Each Ord As ObjectId In CType(CType(DatBas.GroupDictionaryId.GetObject(OpenMode.ForRead), DBDictionary).Item(grpNam).GetObject(OpenMode.ForRead), Group).GetAllEntityIds
                ent = Ord.GetObject(OpenMode.ForRead)
                ' Each entry is the decimal handle, a space, then the type name, for example "255
                ' Circle". The order buttons and the highlight handler split on that space and
                ' parse the first part back to a handle, so this format must stay the same
                ' everywhere.
                OrdLst.Items.Add(CStr(ent.ObjectId.Handle.Value) & " " & ent.GetType.Name)
            Next
            '
        End If
        '
    End Sub

    Private Sub GrpGrd_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpGrd.CurrentCellDirtyStateChanged
        '
        ' This allows changes to the data to be immediately available to the DataSource

        If GrpGrd.IsCurrentCellDirty Then GrpGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
        '
    End Sub

    Private Sub GrpMrk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpMrk.Click
        '
        ' Set Mark point
        ObjGroupMark()
        '
    End Sub

    Private Sub GrpNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpNew.Click
        '
        ' Create an anonymous group

        Dim newGroId As Integer = 0

        ' Create anonymous group
        Dim anoDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForWrite)
        ' The "*" key together with the anonymous flag lets the dictionary give the group its
        ' name, which is read back from anoGrp.Name when the row is added.
        Dim anoGrp As New Group("", True)
        anoDct.SetAt("*", anoGrp)
        ' Registering with the transaction makes the new group follow Accept or Cancel like the
        ' other edits.
        TrnAct.AddNewlyCreatedDBObject(anoGrp, True)

        ' Are there MARKS to process?
        If DatBas.FingerprintGuid = MrkIds AndAlso MrkSpc = DatBas.CurrentSpaceId Then
            ' Get objects between marks if set
            Dim pmtSSet As PromptSelectionResult = Application.DocumentManager.MdiActiveDocument.Editor.SelectLast()
            If Not pmtSSet.Value Is Nothing Then ' Got one?
                If pmtSSet.Value.Count = 1 Then
                    Dim bsSid As ObjectId = pmtSSet.Value(0).ObjectId
                    Dim cidLst As New ObjectIdCollection
                    Dim curSpc As BlockTableRecord = TrnAct.GetObject(DatBas.CurrentSpaceId, OpenMode.ForRead)
                    Dim mrkBeg As Boolean = MrkOid.IsNull
                    For Each txnOid As ObjectId In curSpc
                        ' Get ALL objects, regardless of current layout to use mark order properly
                        Dim objEnt As Entity = TrnAct.GetObject(txnOid, OpenMode.ForRead)
                        ' Adding before the mark test keeps the mark object itself out and takes
                        ' the last object in. For space order A, M, B, C, D with M marked and C
                        ' last, the group gets B and C. With no mark the range starts at the first
                        ' object; if the last object comes before the mark, nothing is collected.
                        If mrkBeg Then cidLst.Add(txnOid) ' Adds first group to list of selected objects
                        If txnOid = MrkOid Then
                            mrkBeg = True
                        ElseIf txnOid = bsSid Then
                            mrkBeg = False
                            Exit For
                        End If
                    Next
                    ' Add objects to group
                    If cidLst.Count > 0 Then
                        newGroId = cidLst.Count
                        anoGrp.Append(cidLst)
                        Application.DocumentManager.MdiActiveDocument.Editor.WriteMessage("DS> Mark Found, Selecting (" & newGroId.ToString & ") Objects ... ")
                        ' Clearing the stored marker means a mark feeds one new group only; it
                        ' stays set when the range came out empty.
                        MrkIds = ""
                    End If
                End If
            End If
        End If

        ' Add a group to list
        IsInit = True ' Turn off updating order list
        OrdLst.Items.Clear()
        GrpGrd.Rows.Add(anoGrp.Name, anoGrp.Name, True, True, newGroId, "")
        GrpGrd.Rows(GrpGrd.RowCount - 1).Visible = True
        ' The new row's name cell is opened for typing so the group can be renamed at once; the
        ' rename goes through CellEndEdit with ColKey already holding the given name.
        GrpGrd.CurrentCell = GrpGrd.Rows(GrpGrd.RowCount - 1).Cells("ColNam")
        GrpGrd.BeginEdit(True)
        IsInit = False
        '
    End Sub

    Private Sub GrpVar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpVar.SelectedIndexChanged
        '
        ' Set PickStyle

        If Not IsLoad Then Application.SetSystemVariable("PICKSTYLE", GrpVar.SelectedIndex)
        '
    End Sub

    Private Sub IncUnn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IncUnn.CheckedChanged
        '
        ' Add ANONYMOUS groups to list
        If Not IsLoad Then
            GrpGrd.SuspendLayout()
            If IncUnn.Checked Then
                For li As Integer = 0 To GrpGrd.RowCount - 1
                    GrpGrd.Rows(li).Visible = True
                Next
            Else
                ' Remove existing groups that have IsAnonymous = True
                For li As Integer = 0 To GrpGrd.RowCount - 1
                    ' Rows are hidden rather than removed, so showing anonymous groups again needs
                    ' no reload.
                    If Not IncUnn.Checked AndAlso GrpGrd.Item("ColAno", li).Value = True Then
                        GrpGrd.Rows(li).Visible = False
                    End If
                Next
            End If
            GrpGrd.ResumeLayout()
        End If
        '
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Dispose of stuff
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Settings are stored only when the dialog closes with OK.
            RegPutValue("ZalvaVio", ObjKey, "IncUnn", IncUnn.Checked)
            RegPutValue("ZalvaVio", ObjKey, "OrdSho", OrdSho.Checked)
        End If
        ' The last entity highlighted from the order list is cleared before the transaction it was
        ' opened in is disposed.
        If Not CurEnt Is Nothing Then CurEnt.Unhighlight() : CurEnt.Dispose()
        TrnAct.Dispose()
        DatBas = Nothing

    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Dark Theme Detected?
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppUseBlu)

        ' Debug: Differentiate between Bricscad and GroupManager - Debug Purposes Only
        If My.Application.Info.AssemblyName.StartsWith("GroupManager") Then TooDot.Visible = True

        ' Retrieve saved setting
        IncUnn.Checked = RegGetValue("ZalvaVio", ObjKey, "IncUnn", True)
        OrdSho.Checked = RegGetValue("ZalvaVio", ObjKey, "OrdSho", False)
        SplCon.Panel2Collapsed = Not OrdSho.Checked

        ' Get the original PickStyle setting
        OrgPsv = Application.GetSystemVariable("PICKSTYLE")

        ' Linkup our transaction
        DatBas = Application.DocumentManager.MdiActiveDocument.Database
        TrnAct = DatBas.TransactionManager.StartTransaction()

        ' Set PickStyle
        GrpVar.SelectedIndex = Application.GetSystemVariable("PICKSTYLE")
        ' Cleared only after GrpVar is set, so that assignment does not write PICKSTYLE back.
        IsLoad = False

        ' Set Focus on Grid
        GrpGrd.Focus()

        '
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Lets the form paint before the possibly long fill below.
        DoEvents()

        '
        ' Populate the object group list

        Dim grpDic As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForRead)
        Dim stayCon As Boolean = True

        ' Above 1000 groups the user may stop loading. The grid then stays empty, and OK and both
        ' toolbars are disabled, leaving Cancel as the way out.
        If grpDic.Count > 1000 Then
            If MsgBox("Drawing contains more than 1000 groups!" & vbCrLf + vbCrLf & "Continue Loading?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then
                stayCon = False
                Accept.Enabled = False
                LftBar.Enabled = False
                RgtBar.Enabled = False
            End If
        End If

        If stayCon Then
            '
            ProgressInit(ActEdt(), "Building:", grpDic.Count)
            '
            ' Empty list
            GrpGrd.SuspendLayout()
            GrpGrd.Rows.Clear()
            '
            For Each dbObj As DictionaryEntry In grpDic
                '
                Dim grp As Group = TrnAct.GetObject(dbObj.Value, OpenMode.ForRead)
                '
                If Not grp.IsNotAccessible Then
                    GrpGrd.Rows.Add(grp.Name, grp.Name, grp.IsAnonymous, grp.Selectable, grp.NumEntities, grp.Description)
                    ' Sets group name to be hidden - this is the key used by CAD when updating the group table
                    If Not IncUnn.Checked AndAlso grp.IsAnonymous Then
                        GrpGrd.Rows(GrpGrd.RowCount - 1).Visible = False
                    End If
                    GrpGrd.Item("ColKey", GrpGrd.RowCount - 1).Value = grp.Name
                End If
                '
                ProgressBump(ActEdt)
                '
            Next
            '
            ProgressStop(ActEdt)
            GrpGrd.ResumeLayout()
            IsInit = False
            ' Cell changes during the fill were ignored, so the order list for the starting row is
            ' built here; the handler does not use its arguments.
            GrpGrd_CurrentCellChanged(Nothing, Nothing) ' Yes, we now have a valid Object List
            '
        End If
        '
    End Sub

    Private Sub ObjAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjAdd.Click
        '
        ' Add objects to group
        If GrpGrd.SelectedRows.Count = 1 Then
            ' The current cell's row is taken as the single selected row.
            Dim grpNam As String = GrpGrd.Item("ColNam", GrpGrd.CurrentCell.RowIndex).Value
            Enabled = False
            ObjGroupObjAdd(DatBas, TrnAct, grpNam)
            ' The count is read back from the database, so the cell shows the group's real size
            ' after the change.
            GrpGrd.Item("ColItm", GrpGrd.CurrentCell.RowIndex).Value = ObjGroupObjCnt(DatBas, TrnAct, grpNam)
            Enabled = True
        Else
            MsgBox("Select a single row before adding objects", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
        End If
        '
    End Sub

    Private Sub ObjDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjDel.Click
        '
        ' Remove objects to group
        If GrpGrd.SelectedRows.Count = 1 Then
            Dim grpNam As String = GrpGrd.Item("ColNam", GrpGrd.CurrentCell.RowIndex).Value
            Enabled = False
            ObjGroupObjRem(DatBas, TrnAct, grpNam)
            GrpGrd.Item("ColItm", GrpGrd.CurrentCell.RowIndex).Value = ObjGroupObjCnt(DatBas, TrnAct, grpNam)
            Enabled = True
        Else
            MsgBox("Select a single row before adding objects", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
        End If
        '
    End Sub

    Private Sub ObjLit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjLit.Click
        '
        ' Highlight objects in table
        '
        ' Does grid have any rows selected?
        If GrpGrd.SelectedRows.Count > 0 Then
            ' Build up unique list of ObjectIds
            Dim objLst As New ObjectIdCollection
            Using grpDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForWrite) ' Use an open mode of write to switch off the undo stack
                For idx As Integer = 0 To GrpGrd.RowCount - 1
                    If GrpGrd.Rows(idx).Selected Then
                        Dim grpNam As String = GrpGrd.Item("ColNam", idx).Value
                        If grpDct.Contains(grpNam) Then
                            Using grpObj As Group = TrnAct.GetObject(grpDct.Item(grpNam), OpenMode.ForWrite)
                                For Each objId As ObjectId In grpObj.GetAllEntityIds
                                    ' An object in several selected groups is collected only once.
                                    If Not objLst.Contains(objId) Then
                                        objLst.Add(objId)
                                    End If
                                Next
                            End Using
                        End If
                    End If
                Next
            End Using
            ' Anything in object list?
            If objLst.Count > 0 Then
                Enabled = False
                ' The form is hidden so the highlighted objects can be seen; the prompt below
                ' waits for Enter before they are unhighlighted from the same list.
                Hide()
                For Each objId As ObjectId In objLst
                    Dim objEnt As Entity = TrnAct.GetObject(objId, OpenMode.ForRead)
                    objEnt.Highlight()
                Next
                ' Beginning code modified from:
                ' https://adndevblog.typepad.com/autocad/2012/11/bringing-in-the-geometry-still-as-a-group-not-exploded.html
                ' *** Ensure that a IEN file is in the same directory as the DLL (otherwise call to "GetString" never returns on GroupMngr compile)!
                ' *** This extension doesn't partiularly like running in DEBUG mode (throws some unexpected exceptions - something was moved, or overwritten, can't duplicate, bug in BricsCAD?)
                ActEdt().GetString(vbCrLf & "DS> Press Enter to Continue:")
                ' Unhighlight objects
                For Each objId As ObjectId In objLst
                    Dim objEnt As Entity = TrnAct.GetObject(objId, OpenMode.ForRead)
                    objEnt.Unhighlight()
                Next
                Enabled = True
                Show()
            Else
                MsgBox("No Objects Found", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
            End If
        Else
            MsgBox("No Rows Selected", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
        End If
        '
    End Sub

    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        '
        ' Make objects selection (SSET)

        Dim grpSel As New List(Of String)

        For Each row As DataGridViewRow In GrpGrd.SelectedRows
            grpSel.Add(row.Cells("ColNam").Value)
        Next

        ObjGroupSelect(DatBas, TrnAct, grpSel)
        '
    End Sub

    Private Sub OrdSho_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdSho.Click
        '
        ' Show order list box
        SplCon.Panel2Collapsed = Not OrdSho.Checked
        ' The order list is not kept up while its panel is collapsed, so it is rebuilt when shown.
        GrpGrd_CurrentCellChanged(Nothing, Nothing)
        '
    End Sub

    Private Sub ObjLst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjLst.Click
        '
        ' List objects in selected rows

        ' Build up unique list of ObjectIds
        Dim objLst As New ObjectIdCollection
        Dim grpDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForWrite) ' Use an open mode of write to switch off the undo stack

        For idx As Integer = 0 To GrpGrd.RowCount - 1
            If GrpGrd.Rows(idx).Selected Then
                Dim grpNam As String = GrpGrd.Item("ColNam", idx).Value
                If grpDct.Contains(grpNam) Then
                    Using grpObj As Group = TrnAct.GetObject(grpDct.Item(grpNam), OpenMode.ForWrite)
                        For Each objId As ObjectId In grpObj.GetAllEntityIds
                            If Not objLst.Contains(objId) Then
                                objLst.Add(objId)
                            End If
                        Next
                    End Using
                End If
            End If
        Next

        ' Anything in object list?
        If objLst.Count > 0 Then
            For Each objId As ObjectId In objLst
                Dim objEnt As Entity = TrnAct.GetObject(objId, OpenMode.ForRead)
                objEnt.List()
            Next
        Else
            MsgBox("No Objects Found", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, Me.Text)
        End If

        '
    End Sub

    Private Sub OrdLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdLst.SelectedIndexChanged
        '
        ' Highlight the object selected in the order list

        If IsValid(OrdLst.Text) Then
            '
            ' Get handle
            Dim tmpStr As String = OrdLst.Text
            Dim tmpLst As List(Of String) = New List(Of String)(tmpStr.Split(CType(" ", Char())))
            ' Unhighlight current item
            Dim Sid As ObjectId = DatBas.GetObjectId(False, New Handle(CType(tmpLst(0), Long)), 0)
            Dim Sen As Entity = TrnAct.GetObject(Sid, OpenMode.ForRead)
            ' Only one entity from the order list is highlighted at a time; the previous one is
            ' cleared first, and FormClosing clears the last.
            If Not CurEnt Is Nothing Then CurEnt.Unhighlight()
            CurEnt = Sen
            ' Highligh selected item
            CurEnt.Highlight()
            Application.UpdateScreen()
            '
        End If
        '
    End Sub

    Private Sub OrdMup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdMup.Click
        If OrdLst.SelectedIndex > 0 Then
            ' Copying the item above to just below the selection, then removing the original,
            ' moves the selected item up while it stays selected. For A, B, C with B selected: A,
            ' B, A, C, then B, A, C.
            OrdLst.Items.Insert(OrdLst.SelectedIndex + 1, OrdLst.Items.Item(OrdLst.SelectedIndex - 1))
            OrdLst.Items.RemoveAt(OrdLst.SelectedIndex - 1)
        End If
    End Sub

    Private Sub OrdMdn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdMdn.Click
        If OrdLst.SelectedIndex > -1 AndAlso OrdLst.SelectedIndex < OrdLst.Items.Count - 1 Then
            ' Same idea downward: for A, B, C with B selected, C is copied above B giving A, C, B,
            ' C, then the trailing copy goes, leaving A, C, B.
            OrdLst.Items.Insert(OrdLst.SelectedIndex, OrdLst.Items.Item(OrdLst.SelectedIndex + 1))
            OrdLst.Items.RemoveAt(OrdLst.SelectedIndex + 1)
        End If
    End Sub

    Private Sub OrdRev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdRev.Click
        ' The selected entry is re-selected by its text once the list is rebuilt.
        Dim tmpStr As String = OrdLst.Text
        Dim revLst As New List(Of String)
        For Each ordStr As String In OrdLst.Items
            revLst.Add(ordStr)
        Next
        revLst.Reverse()
        OrdLst.Items.Clear()
        For Each ordStr As String In revLst
            OrdLst.Items.Add(ordStr)
        Next
        OrdLst.Text = tmpStr
    End Sub

    Private Sub OrdSrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdSrt.Click
        Dim tmpStr As String = OrdLst.Text
        ' Keys are numbers, so handles sort numerically: 99 comes before 100, unlike a text sort.
        Dim srtLst As New Generic.SortedDictionary(Of UInteger, String)
        For Each ordStr As String In OrdLst.Items
            Dim tmpLst As List(Of String) = New List(Of String)(ordStr.Split(CType(" ", Char())))
            srtLst.Add(tmpLst(0), tmpLst(1))
        Next
        OrdLst.Items.Clear()
        For Each unKvp As KeyValuePair(Of UInteger, String) In srtLst
            OrdLst.Items.Add(unKvp.Key.ToString & " " & unKvp.Value)
        Next
        OrdLst.Text = tmpStr
    End Sub

    Private Sub OrdUpd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrdUpd.Click
        '
        ' Set object order listmanipulation and selection

        If GrpGrd.RowCount > 0 AndAlso OrdLst.Items.Count > 0 Then
            Dim grpDct As DBDictionary = TrnAct.GetObject(DatBas.GroupDictionaryId, OpenMode.ForWrite)
            Dim grpNam As String = GrpGrd.Item("ColNam", GrpGrd.CurrentCell.RowIndex).Value
            If grpDct.Contains(grpNam) Then
                Dim grpObj As Group = TrnAct.GetObject(grpDct.Item(grpNam), OpenMode.ForWrite)
                Dim ordIds As New List(Of ObjectId)
                For Each vhObj As String In OrdLst.Items
                    Dim tmpLst As List(Of String) = New List(Of String)(vhObj.Split(CType(" ", Char())))
                    Dim vhNum As Long = tmpLst(0)
                    ordIds.Add(DatBas.GetObjectId(False, New Handle(vhNum), 0))
                Next
                ' Removing every listed id and appending them again leaves the group holding its
                ' objects in list order.
                grpObj.Remove(SupExtObjectId.ToCollection(ordIds))
                grpObj.Append(SupExtObjectId.ToCollection(ordIds)) ' Reverses the current order
                ' Each MoveToTop puts its object above all earlier ones, so after the reverse the
                ' first list entry ends on top. For a list A, B, C the moves run C, B, A and leave
                ' A drawn over B over C.
                ordIds.Reverse() ' Reverse original list so that the last object receives the focus
                ' Block drawing order manipulation only works if entity is owned by current space block table record
                Dim ordVer As New List(Of Boolean)
                ' This is model space, not the current space, so the draw order only changes when
                ' model space owns every listed object; otherwise only the group order changes.
                Dim curSid As ObjectId = SymbolUtilityServices.GetBlockModelSpaceId(DatBas)
                For Each ndx As ObjectId In ordIds
                    Dim objEnt As Entity = ndx.GetObject(OpenMode.ForRead)
                    ordVer.Add(objEnt.BlockId.Equals(curSid))
                Next
                ' Enforce drawing order and move to top
                If AllTrue(ordVer) Then
                    Dim bsr As BlockTableRecord = curSid.GetObject(OpenMode.ForWrite)
                    Dim Dot As DrawOrderTable = bsr.DrawOrderTableId.GetObject(OpenMode.ForWrite)
                    For Each objId As ObjectId In ordIds
                        ' Move item to the top of the stack (drawing order).
                        Dot.MoveToTop(New ObjectIdCollection(New ObjectId() {objId}))
                    Next
                End If
            End If
            '
        End If
        '
    End Sub

    Private Sub TbrCpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrCpy.Click
        '
        ' Copy Grid data
        '
        If GrpGrd.RowCount > 0 Then Clipboard.SetDataObject(GrpGrd.GetClipboardContent, True)
        '
    End Sub

    Private Sub TooDot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TooDot.Click
        '
        ' Shameless Plug for upcoming releases

        System.Diagnostics.Process.Start("http://www.alremex.com")
        '
    End Sub

    Private Sub ZomExt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZomExt.Click
        '
        ' Zoom to the extents of the current group's objects
        If GrpGrd.RowCount > 0 Then ObjGroupZoom(DatBas, TrnAct, GrpGrd.Item("ColNam", GrpGrd.CurrentCell.RowIndex).Value)
        '
    End Sub

#End Region

End Class
