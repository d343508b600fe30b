' Windows form that shows the external references of every open drawing as a tree. From it the
' user can bind, reload, unload or resolve them, or export an HTML report. TreeRefresh builds the
' tree: a Session root, one node per document keyed by its database FingerprintGuid, and below
' that xref nodes whose keys join that guid and the xref names with "|" and whose Tag holds the
' xref's block table record id. The action buttons run DataBaseProcess against the checked nodes
' and then rebuild the tree. The detail panel and the report find a node's document through the
' text before the first "|" in its key.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports DotNetSupp
Imports System.Math
Imports System.IO
Imports System.Text
Imports Autodesk.AutoCAD.EditorInput

Public Class XrefManager
    Inherits System.Windows.Forms.Form

#Region "Private Declarations"

    Private IsInit As Boolean
    ''' <summary>
    ''' Path of the last generated HTML report; set by GenHtmlReport and deleted when the form
    ''' closes.
    ''' </summary>
    Private TmpHtm As String = ""
    ''' <summary>
    ''' Scratch collection filled by GetXrefNodes and emptied by TreeRefresh after each document.
    ''' Keys are pipe-joined paths such as guid|A|B. Sorted order puts guid|A before guid|A|B, so a
    ''' parent node already exists when its children are attached.
    ''' </summary>
    Dim TmpDic As New SortedDictionary(Of String, ObjectId)
    ''' <summary>
    ''' Topic key passed to the help call.
    ''' </summary>
    Dim ObjKey As String = "XrfDwgMan"

#End Region

#Region "Form Events"

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The report file has a fixed name and is overwritten by each report, so only one file is
        ' left to remove here.
        If GenStrings.IsValid(TmpHtm) Then File.Delete(TmpHtm)
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In the dark theme the form colours are switched and the tree uses the ImgLgt icon set.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppUseBlu)
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then Me.XrfTre.ImageList = Me.ImgLgt
        ' KeyPreview lets the form see Escape even when the tree or a button has focus, so
        ' MainForm_KeyDown can close it.
        Me.KeyPreview = True
        Me.TreeRefresh()
    End Sub

#End Region

#Region "Form Controls"

    Private Sub RepGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepGen.Click
        GenHtmlReport()
    End Sub

    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        Call SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub XrfAll_Click(sender As System.Object, e As System.EventArgs) Handles XrfAll.Click
        ' Level 0 is Session and level 1 a document, so only xref nodes (level 2 and deeper) are
        ' checked; these checks select what Bind, Reload and Unload act on.
        For Each Nod As TreeNode In GenForms.GetAllNodes(Me.XrfTre)
            If Nod.Level > 1 Then Nod.Checked = True
        Next
    End Sub

    Private Sub XrfBnd_Click(sender As System.Object, e As System.EventArgs) Handles XrfBnd.Click
        ' Each action rebuilds the tree afterwards so statuses and node ids reflect the changed
        ' databases.
        DataBaseProcess("Bind")
        TreeRefresh()
    End Sub

    Private Sub XrfRel_Click(sender As System.Object, e As System.EventArgs) Handles XrfRel.Click
        DataBaseProcess("Reload")
        TreeRefresh()
    End Sub

    Private Sub XrfRes_Click(sender As System.Object, e As System.EventArgs) Handles XrfRes.Click
        DataBaseProcess("Resolve")
        TreeRefresh()
    End Sub

    Private Sub XrfNon_Click(sender As System.Object, e As System.EventArgs) Handles XrfNon.Click
        For Each Nod As TreeNode In GenForms.GetAllNodes(Me.XrfTre)
            If Nod.Level > 1 Then Nod.Checked = False
        Next
    End Sub

    Private Sub XrfTre_NodeMouseClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles XrfTre.NodeMouseClick
        Me.StoNam.Text = "" : Me.DatOne.Text = "" : Me.DatTwo.Text = "" : Me.DatDif.Text = ""
        ' Node keys start with the owning database's FingerprintGuid, so the text before the first
        ' "|" identifies the document for any document or xref node. The Session node matches no
        ' document and leaves the fields blank.
        Dim Key As String = GenStrings.SplitFirst(e.Node.Name, "|")
        Dim DatBas As Database
        Dim ActDoc As Document
        For Each ActDoc In Application.DocumentManager
            DatBas = ActDoc.Database
            If DatBas.FingerprintGuid.Equals(Key) Then
                Using ActDoc.LockDocument 'db changes
                    Me.StoNam.Text = DatBas.Filename
                    Me.DatOne.Text = DatBas.Tdupdate
                    Me.DatTwo.Text = FileDateTime(Me.StoNam.Text)
                    ' Minutes between the drawing's TDUPDATE and the file's timestamp on disk,
                    ' made positive; e.g. 10:00 and 10:45 give "45 Min". Clicking an xref node
                    ' shows its document's data, not the xref file's.
                    Me.DatDif.Text = Math.Abs(DateDiff(DateInterval.Minute, DatBas.Tdupdate, FileDateTime(Me.StoNam.Text))) & " Min"
                End Using
            End If
        Next
    End Sub

    Private Sub XrfUnl_Click(sender As System.Object, e As System.EventArgs) Handles XrfUnl.Click
        DataBaseProcess("Unload")
        TreeRefresh()
    End Sub

#End Region

#Region "Callback Functions"

    ''' <summary>
    ''' Applies one action to the open documents in turn, making each the working database while it
    ''' runs and restoring the active document's database at the end. Resolve ignores the checkboxes
    ''' and resolves every document. The other actions collect the ids of checked xref nodes whose
    ''' key begins with that document's guid, and skip the document when there are none.
    ''' </summary>
    Private Sub DataBaseProcess(PrcNam As String)
        Dim HstBas As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim DatBas As Database
        Dim ActDoc As Document
        For Each ActDoc In Application.DocumentManager
            DatBas = ActDoc.Database
            HostApplicationServices.WorkingDatabase() = DatBas
            If PrcNam = "Resolve" Then 'Resolve
                DatBas.ResolveXrefs(False, False)
            Else
                Dim IdsCol As New ObjectIdCollection
                Dim TrvNod As TreeNode
                For Each TrvNod In GenForms.GetAllNodes(Me.XrfTre)
                    If TrvNod.Level > 1 AndAlso TrvNod.Name.StartsWith(DatBas.FingerprintGuid) AndAlso TrvNod.Checked Then
                        IdsCol.Add(TrvNod.Tag)
                    End If
                Next
                If IdsCol.Count > 0 Then
                    Using ActDoc.LockDocument 'db changes
                        Select Case PrcNam
                            Case "Bind" 'Bind
                                ' True requests insert-style binding.
                                DatBas.BindXrefs(IdsCol, True)
                            Case "Reload" 'Reload
                                DatBas.ReloadXrefs(IdsCol)
                            Case "Unload" 'Unload
                                DatBas.UnloadXrefs(IdsCol)
                        End Select
                    End Using
                End If
            End If
        Next
        HostApplicationServices.WorkingDatabase() = HstBas
    End Sub

    ''' <summary>
    ''' Writes an HTML page with a nested bullet outline of the tree followed by a table of document
    ''' and xref details. It saves the page to a fixed temp file name and opens it with the system's
    ''' handler for .htm files.
    ''' </summary>
    Private Sub GenHtmlReport()
        If Me.XrfTre.Nodes.Count > 0 Then
            Dim StrTit As String = Application.GetSystemVariable("DWGPREFIX") & Application.GetSystemVariable("DWGNAME")
            Dim HolOpn As String = "<font face='Arial' size='10'>", HolCls As String = "</font>"
            Dim ColSta As String = "<th>" & HolOpn & "&nbsp;", ColEnd As String = "&nbsp;" & HolCls & "</th>"
            Dim CelSta As String = "<td>" & HolOpn & "&nbsp;", CelEnd As String = "&nbsp;" & HolCls & "</td>"
            Dim Stroff As New StringBuilder(100000)
            Stroff.Append("<html><body>")
            Stroff.Append("<title>" & StrTit & "</title>")
            Stroff.Append(HolOpn & "<b>" & "Xref Report" & "</b>" & HolCls & "<br>")
            Stroff.Append(HolOpn & "<b>" & StrTit & "</b>" & HolCls & "<br>")
            Stroff.Append(HolOpn & Format(Now, "Long Date") & "  " & Format(Now, "Long Time") & HolCls & "<br>")
            Stroff.Append(HolOpn)
            Stroff.Append("<ul>")
            Dim ActLev As Integer = 0
            Dim AllNod As List(Of TreeNode) = GenForms.GetAllNodes(Me.XrfTre)
            For Each Nod As TreeNode In AllNod
                ' The last FullPath segment is the node text; the number of backslashes in
                ' FullPath is the node's depth.
                Dim Xtps = New List(Of String)(Nod.FullPath.Split("\"c))
                Dim Strng As String = Xtps(Xtps.Count - 1)
                Dim ActOne As Integer = GenStrings.CharOccurs(Nod.FullPath, "\")
                Dim ActTwo As Short = ActOne - ActLev
                Dim OutStr As String = ""
                Dim HowMan As Integer = 0
                Dim WriStr As String = ""
                ' Opens or closes one list per level of change. Going from depth 1 to 3 emits
                ' <ul><ul> and then <li>; going from 3 to 1 emits </ul></ul> and then <li>; equal
                ' depth emits a single <li>.
                If ActTwo = 0 Then
                    HowMan = 1
                    WriStr = "<li>"
                ElseIf ActTwo > 0 Then
                    HowMan = (ActOne - ActLev)
                    WriStr = "<ul>"
                ElseIf ActTwo < 0 Then
                    HowMan = (ActLev - ActOne)
                    WriStr = "</ul>"
                End If
                For Ints = 1 To HowMan
                    OutStr &= WriStr
                Next
                If Not OutStr.EndsWith("<li>") Then OutStr &= "<li>"
                Stroff.Append(OutStr & Strng)
                ActLev = ActOne
            Next
            Stroff.Append("</ul></ul><br>")

            Stroff.Append("<table style='border-collapse: collapse' border='1' bordercolor='#000000' cellpadding='0'>")
            Stroff.Append("<tr>")
            Stroff.Append(ColSta & "Name" & ColEnd)
            Stroff.Append(ColSta & "Status" & ColEnd)
            Stroff.Append(ColSta & "Type" & ColEnd)
            Stroff.Append(ColSta & "Count" & ColEnd)
            Stroff.Append(ColSta & "Size" & ColEnd)
            Stroff.Append(ColSta & "Date" & ColEnd)
            Stroff.Append(ColSta & "Path" & ColEnd)
            Stroff.Append("</tr>")
            Stroff.Append("<br>")

            Dim TrvNod As TreeNode
            For Each TrvNod In AllNod
                ' Every node except Session gets a row. Document rows are bold and carry file
                ' date, size and folder; xref rows carry type, status and reference count.
                If TrvNod.Level > 0 Then
                    Dim NodNam As String = TrvNod.Text
                    Dim SttTxt As String = "", TypTxt As String = "", NumTxt As String = "", DatTxt As String = "", SizTxt As String = "", PthTxt As String = ""

                    Dim Key As String = GenStrings.SplitFirst(TrvNod.Name, "|")
                    Dim DatBas As Database, DocPth As String
                    Dim ActDoc As Document
                    For Each ActDoc In Application.DocumentManager
                        DatBas = ActDoc.Database
                        If DatBas.FingerprintGuid.Equals(Key) Then
                            DocPth = DatBas.Filename
                            If TrvNod.Level = 1 Then
                                NodNam = "<b>" & NodNam & "</b>"
                                If File.Exists(DocPth) Then
                                    DatTxt = FileDateTime(DocPth)
                                    ' Size in kilobytes with thousands separators; e.g. 2,500,000
                                    ' bytes gives 2441.4, shown as 2,441KB.
                                    SizTxt = Format(FileLen(DocPth) / 1024, "###,###,###") & "KB"
                                    PthTxt = Path.GetDirectoryName(DocPth)
                                End If
                            End If
                            ' Document nodes have no Tag, which converts to a null ObjectId and
                            ' fails IsValid, so only xref rows open a block table record.
                            Dim DwgBid As ObjectId = TrvNod.Tag
                            If DwgBid.IsValid Then
                                ' The transaction is started on the database that owns the record,
                                ' which for nested xrefs is the parent xref's database rather than
                                ' the document's.
                                Dim DwgTrn As Transaction = DwgBid.Database.TransactionManager.StartTransaction
                                Using DwgTrn
                                    Dim DwgBtr As BlockTableRecord = DwgBid.GetObject(OpenMode.ForRead)
                                    Using DwgBtr
                                        If DwgBtr.IsFromExternalReference Then
                                            TypTxt = "Attached"
                                            SttTxt = DwgBtr.XrefStatus.ToString
                                        ElseIf DwgBtr.IsFromOverlayReference Then
                                            TypTxt = "Overlay"
                                            SttTxt = DwgBtr.XrefStatus.ToString
                                        End If
                                        ' Counts only direct references (directOnly True) without
                                        ' forcing validity.
                                        Dim RefIds As ObjectIdCollection = DwgBtr.GetBlockReferenceIds(True, False)
                                        NumTxt = RefIds.Count
                                    End Using
                                End Using
                            End If
                        End If
                    Next
                    Stroff.Append("<tr>")
                    Stroff.Append(CelSta & NodNam & CelEnd)
                    Stroff.Append(CelSta & SttTxt & CelEnd)
                    Stroff.Append(CelSta & TypTxt & CelEnd)
                    Stroff.Append(CelSta.Replace("<td>", "<td valign='top' align='right'>") & NumTxt & CelEnd)
                    Stroff.Append(CelSta.Replace("<td>", "<td valign='top' align='right'>") & SizTxt & CelEnd)
                    Stroff.Append(CelSta & DatTxt & CelEnd)
                    Stroff.Append(CelSta & PthTxt & CelEnd)
                    Stroff.Append("</tr>")
                End If
            Next
            Stroff.Append("</table>")
            Stroff.Append(HolCls)
            Stroff.Append("</body></html>")
            ' Fixed name in the temp folder, so each report replaces the previous one.
            TmpHtm = Path.GetTempPath & "tempfile.htm"
            Using objWriter As New StreamWriter(TmpHtm, False, System.Text.Encoding.Default)
                objWriter.Write(Stroff.ToString)
                objWriter.Close()
            End Using
            System.Diagnostics.Process.Start(TmpHtm)
            GenSystem.DoEvents()
        Else
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Xref Information Found !!!", True)
        End If
    End Sub 'GenHtmlReport

    ''' <summary>
    ''' Walks the xref graph of a database and stores each non-nested node under its parent path
    ''' plus its name. It recurses into resolved xrefs with the extended path, so their own
    ''' top-level xrefs become children. Add throws if the same path occurs twice.
    ''' </summary>
    Private Sub GetXrefNodes(DatBas As Database, ParNod As String)
        Dim XrfGrp As XrefGraph = DatBas.GetHostDwgXrefGraph(True)
        For Indax As Integer = 0 To XrfGrp.NumNodes - 1
            Dim XrfNod As XrefGraphNode = XrfGrp.GetXrefNode(Indax)
            If Not XrfNod.IsNested Then
                TmpDic.Add(ParNod & XrfNod.Name, XrfNod.BlockTableRecordId)
                If XrfNod.XrefStatus = XrefStatus.Resolved Then
                    GetXrefNodes(XrfNod.Database, ParNod & XrfNod.Name & "|")
                End If
            End If
        Next Indax
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the open documents: Session, then each document keyed by
    ''' FingerprintGuid, then the xrefs gathered into TmpDic. Each xref is attached under the node
    ''' whose key equals the path before its last "|".
    ''' </summary>
    Private Sub TreeRefresh()
        Me.XrfTre.Nodes.Clear()
        Me.XrfTre.SuspendLayout()
        Me.XrfTre.ShowRootLines = False
        Dim SesNod As TreeNode = Me.XrfTre.Nodes.Add("Session", "Session", 0)
        GenForms.TreeViewExt.HideCheckBox(SesNod)
        Dim HstBas As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim DocCol As DocumentCollection = Application.DocumentManager
        Dim DatBas As Database
        Dim ActDoc As Document
        For Each ActDoc In DocCol
            DatBas = ActDoc.Database
            Dim FgpGud As String = DatBas.FingerprintGuid
            Dim NodNam As String = IO.Path.GetFileNameWithoutExtension(ActDoc.Name)
            Dim SesDoc As TreeNode = SesNod.Nodes.Add(FgpGud, NodNam, 1)
            GenForms.TreeViewExt.HideCheckBox(SesDoc)
            Dim DatTrn As Transaction = DatBas.TransactionManager.StartTransaction
            Using DatTrn
                ' GetXrefNodes runs with this document as the working database; the active
                ' document's database is put back after the loop.
                HostApplicationServices.WorkingDatabase() = DatBas
                GetXrefNodes(DatBas, FgpGud & "|")
                If TmpDic.Count > 0 Then
                    For Each Fls In TmpDic
                        Dim FndNod As TreeNode = Nothing
                        Dim FulPth As String = Fls.Key
                        Dim ActIdx As Integer = FulPth.LastIndexOf("|")
                        Dim TopPth As String = FulPth.Substring(0, ActIdx)
                        Dim StrPth As String = FulPth.Substring(ActIdx + 1)
                        ' Find searches the whole tree by node key, so a first-level xref attaches
                        ' to its document node and a nested one to its parent xref node; this
                        ' relies on TmpDic's sorted order.
                        Dim FndNde As TreeNode() = XrfTre.Nodes.Find(TopPth, True)
                        If FndNde.Length > 0 Then
                            FndNod = FndNde(0)
                            ' Any xref node that gains a child gets icon 3; drawing nodes keep
                            ' their own icon.
                            If FndNod.Level > 1 Then
                                FndNod.ImageIndex = 3
                                FndNod.SelectedImageIndex = 3
                            End If
                        End If
                        ' The full path becomes the child's key, which later children look up, and
                        ' the Tag keeps the block table record id used by the actions and the
                        ' report.
                        Dim XRefNode As TreeNode = FndNod.Nodes.Add(FulPth, StrPth, 2)
                        XRefNode.SelectedImageIndex = 2
                        XRefNode.Tag = Fls.Value
                    Next
                    ' Cleared so the next document starts with an empty collection.
                    TmpDic.Clear()
                End If
                DatTrn.Commit()
            End Using
        Next
        HostApplicationServices.WorkingDatabase() = HstBas
        Me.XrfTre.ExpandAll()
        Me.XrfTre.ResumeLayout()
        Me.XrfTre.Nodes(0).EnsureVisible()
        ' Detail fields are cleared because the previously clicked node no longer exists.
        Me.StoNam.Text = "" : Me.DatOne.Text = "" : Me.DatTwo.Text = "" : Me.DatDif.Text = ""
    End Sub

#End Region

End Class
