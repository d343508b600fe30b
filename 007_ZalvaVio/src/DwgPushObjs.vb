Imports System.IO
Imports System.Runtime.InteropServices
Imports Bricscad.ApplicationServices
Imports DotNetSupp
Imports Teigha.DatabaseServices

''' <summary>
''' Lists named records from the active drawing in a checked tree, with each child's Tag holding its
''' ObjectId, and copies the checked ones into every drawing in DwgLst.
''' </summary>
Public Class DwgPushObjs
    ''' <summary>
    ''' Read at the top of each file in DoProcess. DoProcess runs on the UI thread and pumps
    ''' messages, so a Stop click can clear this mid-run. The file in progress still finishes; the
    ''' loop exits before the next one.
    ''' </summary>
    Dim PrcAct As Boolean = False
    ''' <summary>
    ''' These are filled in Load and used as Dictionary keys in DoProcess, so each must be set and
    ''' distinct before a run. LyoTop is not a key; layouts are copied separately.
    ''' </summary>
    Dim BlkTop As TreeNode = Nothing
    Dim DimTop As TreeNode = Nothing
    Dim LayTop As TreeNode = Nothing
    Dim LyoTop As TreeNode = Nothing
    Dim LtpTop As TreeNode = Nothing
    Dim TblTop As TreeNode = Nothing
    Dim TxtTop As TreeNode = Nothing
    Dim UcsTop As TreeNode = Nothing
    Dim VueTop As TreeNode = Nothing
    ''' <summary>
    ''' Registry subkey for the splitter width, and also the help topic passed to ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "DwgPusObj"
    ''' <summary>
    ''' Kept upper case because names are compared after ToUpper. Linetypes on this list never
    ''' appear in the tree.
    ''' </summary>
    Dim LtpInv As New List(Of String)({"BYBLOCK", "BYLAYER", "CONTINUOUS"})

    ''' <summary>
    ''' Used only to send TVM_SETITEM when hiding the root nodes' checkboxes.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(hWnd As IntPtr, Msg As UInteger, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' For each row, column 0 holds the drawing path and column 3 receives the result. The checks
    ''' run in order, and the first one that fails sets sta. Only a row whose sta is still empty is
    ''' opened, changed and saved.
    ''' </summary>
    Private Sub DoProcess()
        If DwgLst.PrcLst.Rows.Count > 0 Then
            ' Counts every row, skipped ones included, so the bar reflects rows handled. With 4
            ' rows, the third processed row sets CInt(3 / 4 * 100) = 75.
            Dim prc As Integer = 0
            ' set progress total
            Dim ptl As Integer = DwgLst.PrcLst.Rows.Count
            ' loop thru drawing files
            For fno As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1
                ' create result string
                Dim sta As String = ""
                ' loop control
                If PrcAct = False Then GoTo xit
                ' select row
                DwgLst.PrcLst.Rows(fno).Selected = True
                ' display row
                DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = fno
                ' allow display updates
                GenSystem.DoEvents
                ' set file name
                Dim dwgfnm As String = CStr(DwgLst.PrcLst.Rows(fno).Cells(0).Value)
                ' if exists then continue           
                If Not File.Exists(dwgfnm) Then
                    ' Tested first so the attribute and version reads below never touch a missing
                    ' file.
                    sta = "Skipped, Drawing File Missing!"
                    ' if already locked, error message
                ElseIf File.Exists(Path.ChangeExtension(dwgfnm, ".dwl")) Then
                    ' A .dwl beside the drawing marks it as open elsewhere; such a file is left
                    ' alone rather than overwritten.
                    sta = "Skipped, Drawing Lock Found!"
                    ' if read-only, bomb out
                ElseIf (File.GetAttributes(dwgfnm) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    ' A read-only file would make the later File.Delete throw, so it is skipped
                    ' before any work is done.
                    sta = "Skipped, Drawing is Read Only!"
                    ' if dwg version is newer, bomb out
                ElseIf DwgVersInt(dwgfnm) > VersionNum(ActEdt()) Then
                    ' Checked last, once the file is known to exist and be writable.
                    sta = "Skipped, Drawing Version Higher!"
                End If
                ' if result blank
                If sta.Length = 0 Then
                    ' set log file name
                    Dim logfnm As String = Path.ChangeExtension(dwgfnm, ".log")
                    ' save last write date/time
                    Dim dwgdat As Date = Directory.GetLastWriteTime(dwgfnm)
                    ' get database
                    Using trgdwg As New Database(False, True)
                    ' read it
                    trgdwg.ReadDwgFile(dwgfnm, IO.FileShare.ReadWrite, False, Nothing)
                    ' point at db table records
                    Using trgtrn As Teigha.DatabaseServices.Transaction = trgdwg.TransactionManager.StartTransaction
                        ' build work list
                        Dim wrklst As New Dictionary(Of TreeNode, ObjectId)
                        ' add items
                        wrklst.Add(BlkTop, trgdwg.BlockTableId)
                        ' Each top node is paired with the owner of the matching records in the
                        ' target, and Add throws if a key repeats. Layouts need a new layout
                        ' object, so they are handled after this loop.
                        wrklst.Add(DimTop, trgdwg.DimStyleTableId)
                        wrklst.Add(LayTop, trgdwg.LayerTableId)
                        wrklst.Add(LtpTop, trgdwg.LinetypeTableId)
                        ' Table styles are held in a dictionary rather than a symbol table; its id
                        ' serves as the clone owner all the same.
                        wrklst.Add(TblTop, trgdwg.TableStyleDictionaryId)
                        wrklst.Add(TxtTop, trgdwg.TextStyleTableId)
                        wrklst.Add(UcsTop, trgdwg.UcsTableId)
                        wrklst.Add(VueTop, trgdwg.ViewTableId)
                        ' loop thru each selected top nodes
                        For Each top As KeyValuePair(Of TreeNode, ObjectId) In wrklst
                            ' define selected id collection
                            Dim subcol As New ObjectIdCollection
                            ' loop thru each sub node
                            For Each sub_ As TreeNode In top.Key.Nodes
                                ' if checked
                                If sub_.Checked Then
                                    ' These ids belong to the active drawing, so
                                    ' WblockCloneObjects copies from it into trgdwg. With Replace,
                                    ' a record of the same name in the target is overwritten. When
                                    ' nothing is checked, an empty collection is passed.
                                    subcol.Add(CType(sub_.Tag, ObjectId))
                                End If
                            Next
                            ' do wblockclone
                            trgdwg.WblockCloneObjects(subcol, top.Value, New IdMapping, DuplicateRecordCloning.Replace, False)
                        Next
                        ' save working datbase
                        Dim srcdwg As Database = Application.DocumentManager.MdiActiveDocument.Database
                        ' then loop thru process layouts
                        For Each rc As TreeNode In LyoTop.Nodes
                            ' if checked
                            If rc.Checked Then
                                ' get the layout
                                Dim ln As String = rc.Text
                                ' restore working db
                                HostApplicationServices.WorkingDatabase = srcdwg
                                ' point at db
                                Using srctrn As Transaction = srcdwg.TransactionManager.StartTransaction
                                    ' get layout
                                    Dim lid As ObjectId = LayoutManager.Current.GetLayoutId(ln)
                                    ' get the underlying layout
                                    Dim vws As Layout = CType(srctrn.GetObject(lid, OpenMode.ForRead), Layout)
                                    ' get the layout table record
                                    Dim bls As BlockTableRecord = CType(srctrn.GetObject(vws.BlockTableRecordId, OpenMode.ForRead), BlockTableRecord)
                                    ' copy content
                                    Dim ids As New ObjectIdCollection()
                                    ' Collects every entity in the source layout's block record.
                                    ' They are cloned into the new layout with MangleName, so a
                                    ' clashing record they reference is renamed instead of
                                    ' replaced.
                                    For Each id As ObjectId In bls
                                        ids.Add(id)
                                    Next
                                    ' process target database
                                    HostApplicationServices.WorkingDatabase = trgdwg
                                    ' Obtain the Layout Manager Object
                                    Dim lmn As LayoutManager = LayoutManager.Current
                                    ' Capture Source Layout Tab Submitted for Layout Import
                                    Dim src As String = lmn.CurrentLayout
                                    ' check layout exists and if so delete it
                                    If lmn.GetLayoutId(ln) <> ObjectId.Null Then lmn.DeleteLayout(ln)
                                    ' create target layout
                                    Dim nid As ObjectId = lmn.CreateLayout(ln)
                                    ' get target layout
                                    Dim xls As Layout = CType(trgtrn.GetObject(nid, OpenMode.ForWrite), Layout)
                                    ' copy source layout into target layout
                                    xls.CopyFrom(vws)
                                    ' insert target layout content
                                    trgdwg.WblockCloneObjects(ids, xls.BlockTableRecordId, New IdMapping(), DuplicateRecordCloning.MangleName, False)
                                    ' restore initial layout
                                    lmn.CurrentLayout = src
                                End Using
                            End If
                        Next
                        ' insure original working database restored
                        HostApplicationServices.WorkingDatabase = srcdwg
                        ' show progress
                        ProBar.Value = CInt(((prc + 1) / ptl) * 100)
                        ' update display
                        GenSystem.DoEvents
                        ' commit it
                        trgtrn.Commit()
                        ' if requested
                        If DwgBak.Checked Then
                            ' create new backup file name
                            Dim bakfnm As String = System.IO.Path.GetDirectoryName(dwgfnm) & "\" & System.IO.Path.GetFileNameWithoutExtension(dwgfnm) & ".bak"
                            ' delete existing backup file if necessary
                            File.Delete(bakfnm)
                            ' copy current dwg to backup file
                            File.Copy(dwgfnm, bakfnm)
                        End If
                        ' retain thumbnail
                        trgdwg.RetainOriginalThumbnailBitmap = True
                        ' set temp file name
                        Dim tmpfnm As String = System.IO.Path.GetDirectoryName(dwgfnm) & "\" & System.IO.Path.GetFileNameWithoutExtension(dwgfnm) & ".tmp"
                        ' load it all and release the original file so it can be replaced
                        trgdwg.CloseInput(True)
                        ' save it
                        trgdwg.SaveAs(tmpfnm, DwgVersion.Current)
                        ' delete existing file
                        File.Delete(dwgfnm)
                        ' then move temp file to primary
                        File.Move(tmpfnm, dwgfnm)
                        ' if requested
                        If PreDat.Checked Then
                            ' reset file last write date
                            Directory.SetLastWriteTime(dwgfnm, dwgdat)
                        End If
                        ' set result
                        sta = "Processed, Drawing File Updated!"
                    End Using
                    End Using
                End If
                ' write result to drawing list
                DwgLst.PrcLst.Rows(fno).Cells(3).Value = sta
                ' increment drawing processed count
                prc += 1
            Next
            ' size columns
            DwgLst.PrcLst.AutoResizeColumns()
            ' show progress
            ProBar.Value = 100
        Else
            ' Reached only when the list has no rows; no file is opened.
            MsgBox("Nothing to Do!", vbOKOnly + vbExclamation, Me.Text)
        End If
' A Stop jumps here, skipping the column resize and the final 100. The bar keeps its last value.
xit:
    End Sub

    ''' <summary>
    ''' The splitter width is stored under ObjKey, while the two options go under AppGenSet.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' save controls
        RegPutValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        ' save options
        RegPutValue("ZalvaVio", "AppGenSet", "DwgBak", DwgBak.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "PreDat", PreDat.Checked)
    End Sub

    ''' <summary>
    ''' This handler sees Escape only because Load sets KeyPreview, which lets the form get keys
    ''' before the focused control.
    ''' </summary>
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Settings are restored first. The top nodes are then created and filled from the active
    ''' drawing, their checkboxes are hidden, and the tree is sorted. By default a backup is made
    ''' and the file date is not kept.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' if dark theme, go dark
        If DarkTheme(ActEdt()) Then SetDark(Me, AppSupport.AppUseBlu)
        ' load controls
        SplCon.SplitterDistance = RegGetValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        ' load options
        DwgBak.Checked = RegGetValue("ZalvaVio", "AppGenSet", "DwgBak", True)
        PreDat.Checked = RegGetValue("ZalvaVio", "AppGenSet", "PreDat", False)
        ' get the top node titles
        BlkTop = ObjTre.Nodes.Add("BlkTop", "Blocks")
        ' Each top node's key ends in "Top". Children are added by text alone and so have no Name,
        ' which is how AfterCheck tells the two apart.
        DimTop = ObjTre.Nodes.Add("DimTop", "DimStyles")
        LayTop = ObjTre.Nodes.Add("LayTop", "Layers")
        LtpTop = ObjTre.Nodes.Add("LtpTop", "Linetypes")
        ' Layout children store Layout ids, but DoProcess finds layouts by node text.
        LyoTop = ObjTre.Nodes.Add("LyoTop", "Layouts")
        TblTop = ObjTre.Nodes.Add("TblTop", "TableStyles")
        TxtTop = ObjTre.Nodes.Add("TxtTop", "TextStyles")
        UcsTop = ObjTre.Nodes.Add("UcsTop", "Ucss")
        VueTop = ObjTre.Nodes.Add("VueTop", "Views")
        ' save original database
        Dim srcdwg As Database = Application.DocumentManager.MdiActiveDocument.Database
        ' open source database
        Using srctrn As Teigha.DatabaseServices.Transaction = srcdwg.TransactionManager.StartTransaction
            ' populate top node titles
            Dim blkid As ObjectId = srcdwg.BlockTableId
            ' add block table
            Dim blktbl As BlockTable = CType(blkid.GetObject(OpenMode.ForRead), BlockTable)
            ' cycle listing each item
            For Each rcdid In blktbl
                ' get table record
                Dim rcd As BlockTableRecord = CType(srctrn.GetObject(rcdid, OpenMode.ForRead), BlockTableRecord)
                ' got block?
                If Not rcd.IsLayout Then
                    ' evaluate block entries
                    If Not rcd.IsDependent AndAlso Not rcd.IsFromExternalReference AndAlso Not rcd.IsAnonymous Then
                        ' add it
                        Dim top As TreeNode = BlkTop.Nodes.Add(rcd.Name)
                        ' set description
                        top.ToolTipText = rcd.Comments
                        ' save id
                        top.Tag = rcd.ObjectId
                    End If
                Else
                    ' open layout
                    Dim lyt As Layout = CType(srctrn.GetObject(rcd.LayoutId, OpenMode.ForRead), Layout)
                    ' skip model layout
                    If lyt.LayoutName.ToUpper <> "MODEL" Then
                        ' add it
                        Dim top As TreeNode = LyoTop.Nodes.Add(lyt.LayoutName)
                        ' set description
                        top.ToolTipText = rcd.Comments
                        ' save id
                        top.Tag = lyt.ObjectId
                    End If
                End If
            Next
            ' add dimension styles
            Dim dimid As ObjectId = srcdwg.DimStyleTableId
            ' get the dimstyle table
            Dim dimtbl As DimStyleTable = CType(dimid.GetObject(OpenMode.ForRead), DimStyleTable)
            ' add each dimstyle
            For Each rcdid In dimtbl
                ' show dimstyle record
                Using tabrcd As DimStyleTableRecord = CType(srctrn.GetObject(rcdid, OpenMode.ForRead), DimStyleTableRecord)
                    ' exclude standard
                    If Not tabrcd.IsDependent AndAlso tabrcd.Name.ToUpper <> "STANDARD" Then
                        ' add it
                        DimTop.Nodes.Add(tabrcd.Name).Tag = tabrcd.ObjectId
                    End If
                End Using
            Next
            ' add layers
            Dim layid As ObjectId = srcdwg.LayerTableId
            ' get the layer table
            Dim laytbl As LayerTable = CType(layid.GetObject(OpenMode.ForRead), LayerTable)
            ' add each layer
            For Each rcdid In laytbl
                ' show layer
                Using tabrcd As LayerTableRecord = CType(srctrn.GetObject(rcdid, OpenMode.ForRead), LayerTableRecord)
                    ' skip x-ref depends
                    If Not tabrcd.IsDependent Then
                        ' add it
                        Dim top As TreeNode = LayTop.Nodes.Add(tabrcd.Name)
                        ' set description
                        top.ToolTipText = tabrcd.Description
                        ' save id
                        top.Tag = tabrcd.ObjectId
                    End If
                End Using
            Next
            ' add linetypes
            Dim ltpid As ObjectId = srcdwg.LinetypeTableId
            ' get the linetype table
            Dim ltptbl As LinetypeTable = CType(ltpid.GetObject(OpenMode.ForRead), LinetypeTable)
            ' add each linetype
            For Each rcdid In ltptbl
                ' show linetype record
                Using tabrcd As LinetypeTableRecord = CType(srctrn.GetObject(rcdid, OpenMode.ForRead), LinetypeTableRecord)
                    ' exclude standard linetypes
                    If Not tabrcd.IsDependent AndAlso Not LtpInv.Contains(tabrcd.Name.ToUpper) Then
                        ' add it
                        Dim top As TreeNode = LtpTop.Nodes.Add(tabrcd.Name)
                        ' set description
                        top.ToolTipText = tabrcd.Comments
                        ' save id
                        top.Tag = tabrcd.ObjectId
                    End If
                End Using
            Next
            ' add table styles
            Dim ttbl As Teigha.DatabaseServices.DBDictionary = CType(srctrn.GetObject(srcdwg.TableStyleDictionaryId, OpenMode.ForRead), Teigha.DatabaseServices.DBDictionary)
            ' cycle thru records
            For Each ste As System.Collections.DictionaryEntry In ttbl
                ' reset object
                Dim sty As Teigha.DatabaseServices.TableStyle = CType(srctrn.GetObject(CType(ste.Value, ObjectId), OpenMode.ForRead), Teigha.DatabaseServices.TableStyle)
                ' add all but table standard
                If sty.Name.ToUpper <> "STANDARD" Then TblTop.Nodes.Add(sty.Name).Tag = sty.ObjectId
            Next
            ' add text styles
            Dim txtid As ObjectId = srcdwg.TextStyleTableId
            ' get the textstyle table
            Dim txttbl As TextStyleTable = CType(txtid.GetObject(OpenMode.ForRead), TextStyleTable)
            ' add each textstyle
            For Each rcdid In txttbl
                ' show textstyle record
                Using tabrcd As TextStyleTableRecord = CType(srctrn.GetObject(rcdid, OpenMode.ForRead), TextStyleTableRecord)
                    ' exclude shapes and dependents and standard
                    If Not tabrcd.IsShapeFile AndAlso Not tabrcd.IsDependent AndAlso Not tabrcd.Name.ToUpper = "STANDARD" Then
                        ' add it
                        TxtTop.Nodes.Add(tabrcd.Name).Tag = tabrcd.ObjectId
                    End If
                End Using
            Next
            ' add ucs
            Dim ucsid As ObjectId = srcdwg.UcsTableId
            ' get the ucs table
            Dim ucstbl As UcsTable = CType(ucsid.GetObject(OpenMode.ForRead), UcsTable)
            ' add each ucs
            For Each rcdid In ucstbl
                ' show ucs record
                Using tabrcd As UcsTableRecord = CType(srctrn.GetObject(rcdid, OpenMode.ForRead), UcsTableRecord)
                    ' skip x-ref depends
                    If Not tabrcd.IsDependent Then
                        ' add it
                        UcsTop.Nodes.Add(tabrcd.Name).Tag = tabrcd.ObjectId
                    End If
                End Using
            Next
            ' add views
            Dim vueid As ObjectId = srcdwg.ViewTableId
            ' get the view table
            Dim vuetbl As ViewTable = CType(vueid.GetObject(OpenMode.ForRead), ViewTable)
            ' add each view
            For Each rcdid In vuetbl
                ' show view record
                Using tabrcd As ViewTableRecord = CType(srctrn.GetObject(rcdid, OpenMode.ForRead), ViewTableRecord)
                    ' skip x-ref depends
                    If Not tabrcd.IsDependent Then
                        ' add it
                        VueTop.Nodes.Add(tabrcd.Name).Tag = tabrcd.ObjectId
                    End If
                End Using
            Next
        End Using
        ' remove node checkbox
        RemoveCheckboxesOnRootNodes()
        ' sort nodes
        ObjTre.Sort()
        ' expand nodes
        ObjTre.ExpandAll()
        ' select first node
        ObjTre.SelectedNode = ObjTre.Nodes.Item(0)
        ' hide results columns
        DwgLst.PrcLst.Columns.Item("StaOne").Visible = False
        ' DoProcess writes its result only to the column at index 3.
        DwgLst.PrcLst.Columns.Item("StaTwo").Visible = False
        ' set key preview
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Checking a top node sets all its children. Each child's change raises AfterCheck again, but
    ''' a child's Name lacks the "Top" suffix, so the cascade stops after one level.
    ''' </summary>
    Private Sub ObjTre_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles ObjTre.AfterCheck
        ' if selecting top nodes
        If e.Node.Name.EndsWith("Top") Then
            ' do children
            For Each nod As TreeNode In e.Node.Nodes
                nod.Checked = e.Node.Checked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Suppressing Space stops the keyboard from toggling the selected node, including a root whose
    ''' box is hidden, so checking is left to the mouse.
    ''' </summary>
    Private Sub ObjTre_KeyDown(sender As Object, e As KeyEventArgs) Handles ObjTre.KeyDown
        ' check for space
        If e.KeyCode = Keys.Space Then e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' ObjKey doubles as the help topic key.
    ''' </summary>
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ' locate help file
        ShowHelp(ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' DoProcess returns only after the last file or a Stop. While it runs, a second click is
    ''' handled inside its DoEvents calls and takes the Else branch, which clears PrcAct so the loop
    ''' exits at the next file.
    ''' </summary>
    Private Sub StartStop_Click(sender As Object, e As EventArgs) Handles StartStop.Click
        ' check for stop
        If Not PrcAct Then
            ' set button text
            StartStop.Text = "Stop"
            ' set activity flag
            PrcAct = True
            ' execute
            DoProcess
            ' set button text
            StartStop.Text = "Start"
            ' show activity
            PrcFrm.Text = "Processing"
            ' set activity flag
            PrcAct = False
        Else
            ' set button text
            StartStop.Text = "Start"
            ' show activity
            PrcFrm.Text = "Processing"
            ' set activity flag
            PrcAct = False
        End If
    End Sub

    ''' <summary>
    ''' Field order and types follow the Win32 TVITEM layout, because the structure is copied to
    ''' native memory as it stands. Reordering or retyping a field would shift the offsets the
    ''' control reads.
    ''' </summary>
    Public Structure TVITEM
        Public mask As Integer
        Public hItem As IntPtr
        Public state As Integer
        Public stateMask As Integer
        Public lpszText As String
        Public cchTextMax As Integer
        Public iImage As Integer
        Public iSelectedImage As Integer
        Public cChildren As Integer
        Public lParam As IntPtr
    End Structure
    ''' <summary>
    ''' 4352 is &amp;H1100. Adding 63 gives &amp;H113F for TVM_SETITEM.
    ''' </summary>
    Public Const TV_FIRST As Integer = 4352
    Public Const TVM_SETITEM As Integer = TV_FIRST + 63
    ''' <summary>
    ''' The state image index sits in bits 12 to 15. Writing state 0 under this mask removes the
    ''' image that draws the checkbox.
    ''' </summary>
    Public Const TVIS_STATEIMAGEMASK As Integer = &HF000
    Public Const TVIF_STATE As Integer = &H8
    ''' <summary>
    ''' Acts on each root node's native handle, so it affects only the nodes present when it is
    ''' called. Load calls it after every top node is added.
    ''' </summary>
    Public Function RemoveCheckboxesOnRootNodes() As Boolean
        ' loop thru items
        For Each nod As TreeNode In ObjTre.Nodes
            ' build structure
            Dim tvi As New TVITEM
            tvi.hItem = nod.Handle
            tvi.mask = TVIF_STATE
            tvi.stateMask = TVIS_STATEIMAGEMASK
            ' Zero in the state-image bits means no image, which leaves the root with no visible
            ' box.
            tvi.state = 0
            ' define ptr to structure
            Dim ptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(tvi))
            ' copy object to ptr
            Marshal.StructureToPtr(tvi, ptr, False)
            ' send message
            SendMessage(ObjTre.Handle, TVM_SETITEM, IntPtr.Zero, ptr)
            ' release memory
            Marshal.FreeHGlobal(ptr)
        Next
    End Function

End Class
