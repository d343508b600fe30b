' Shows every open drawing in the session with the external references attached to it, lets the
' user tick xref entries to bind, reload or unload them (or resolve all xrefs), and writes an HTML
' report. TreeRefresh walks each document's xref graph through GetXrefNodes, which fills the
' shared TmpDic with keys made of the drawing's FingerprintGuid and the xref names joined by "|".
' It then turns those keys into tree nodes whose Name is the key and whose Tag is the xref's block
' table record id. DataBaseProcess, the node click handler and GenHtmlReport read these names and
' tags back, matching the text before the first "|" to an open document's FingerprintGuid. Each
' action that changes xrefs is followed by TreeRefresh so the tree matches the databases again.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp

Public Class XrefManager

    Dim IsInit As Boolean
    ''' <summary>
    ''' Path of the last report written; it stays empty until GenHtmlReport runs, so closing the
    ''' form deletes a file only if a report was made.
    ''' </summary>
    Dim TmpHtm As String = ""
    ''' <summary>
    ''' Scratch buffer for one drawing at a time: GetXrefNodes fills it and TreeRefresh empties it
    ''' after building that drawing's nodes. A key always sorts before its own extensions, so "G|A"
    ''' comes before "G|A|B" and a parent node exists before its children are added.
    ''' </summary>
    Dim TmpDic As New SortedDictionary(Of String, ObjectId)
    ''' <summary>
    ''' Key passed to ShowHelp to pick the help topic for this form.
    ''' </summary>
    Dim ObjKey As String = "XrfDwgMan"


    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If GenStrings.IsValid(TmpHtm) Then
            IO.File.Delete(TmpHtm)
        End If

    End Sub


    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub


    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)

        ' A dark editor theme swaps in the ImgLgt image list so the tree icons stay visible on the
        ' dark background.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then XrfTre.ImageList = ImgLgt

        ' Lets the form's KeyDown see Escape even when the tree or a button has focus.
        Me.KeyPreview = True

        TreeRefresh()

    End Sub

    Private Sub RepGen_Click(sender As Object, e As EventArgs) Handles RepGen.Click

        GenHtmlReport()

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)

    End Sub

    Private Sub XrfAll_Click(sender As Object, e As EventArgs) Handles XrfAll.Click

        Dim NodLst As List(Of TreeNode) = GenForms.GetAllNodes(XrfTre)

        For Each Nod As TreeNode In NodLst

            ' Level 0 is the Session root and level 1 are drawings, whose checkboxes are hidden,
            ' so only xref entries are ticked.
            If Nod.Level > 1 Then Nod.Checked = True

        Next

    End Sub

    Private Sub XrfBnd_Click(sender As Object, e As EventArgs) Handles XrfBnd.Click

        ' Binding changes the xref set, so the tree is rebuilt instead of edited in place.
        DataBaseProcess("Bind")
        TreeRefresh()

    End Sub

    Private Sub XrfRel_Click(sender As Object, e As EventArgs) Handles XrfRel.Click

        DataBaseProcess("Reload")
        TreeRefresh()

    End Sub

    Private Sub XrfRes_Click(sender As Object, e As EventArgs) Handles XrfRes.Click

        DataBaseProcess("Resolve")
        TreeRefresh()

    End Sub

    Private Sub XrfNon_Click(sender As Object, e As EventArgs) Handles XrfNon.Click

        Dim NodLst As List(Of TreeNode) = GenForms.GetAllNodes(XrfTre)

        For Each Nod As TreeNode In NodLst

            If Nod.Level > 1 Then Nod.Checked = False

        Next

    End Sub

    Private Sub XrfTre_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles XrfTre.NodeMouseClick

        Dim DwgFin As String
        Dim Databas As Database

        StoNam.Text = ""
        DatOne.Text = ""
        DatTwo.Text = ""
        DatDif.Text = ""

        ' The text before the first "|" is the owning drawing's FingerprintGuid.
        DwgFin = GenStrings.SplitFirst(e.Node.Name, "|")

        For Each Doc As Document In Application.DocumentManager

            Databas = Doc.Database

            ' Matches the host document, so clicking an xref entry shows the host drawing's file
            ' and dates, not the xref file's.
            If Databas.FingerprintGuid.Equals(DwgFin) Then

                Using Doc.LockDocument
                    StoNam.Text = Databas.Filename
                    DatOne.Text = Databas.Tdupdate
                    ' Unsaved drawings have no file on disk, so only the stored update time is
                    ' shown. Example: Tdupdate 10:00 and file time 10:45 give "45 Min"; Math.Abs
                    ' keeps the result positive whichever time is later.
                    If IO.File.Exists(StoNam.Text) Then
                    DatTwo.Text = FileDateTime(StoNam.Text)
                    DatDif.Text = Math.Abs(DateDiff(DateInterval.Minute, Databas.Tdupdate, FileDateTime(StoNam.Text))) & " Min"
                    End If
                End Using

            End If

        Next

    End Sub

    Private Sub XrfUnl_Click(sender As Object, e As EventArgs) Handles XrfUnl.Click

        DataBaseProcess("Unload")
        TreeRefresh()

    End Sub

    Private Sub DataBaseProcess(ByVal PrcNam As String)

        ' Kept so the working database can be put back after each document has been made current
        ' in the loop.
        Dim OldDat As Database = Application.DocumentManager.MdiActiveDocument.Database

        For Each Doc As Document In Application.DocumentManager

            Dim DatBas As Database = Doc.Database

            HostApplicationServices.WorkingDatabase = DatBas

            ' Resolve ignores the checkboxes and resolves every xref in every open drawing.
            If PrcNam = "Resolve" Then

                Using Doc.LockDocument
                DatBas.ResolveXrefs(False, False)
                End Using

            Else

                Dim ObjCol As New ObjectIdCollection

                For Each Nod As TreeNode In GenForms.GetAllNodes(XrfTre)

                    If Nod.Level > 1 Then

                        ' The fingerprint prefix limits the collection to ticked entries of this
                        ' document, at any nesting depth.
                        If Nod.Name.StartsWith(DatBas.FingerprintGuid) Then

                            If Nod.Checked Then

                                ' Tag holds the ObjectId that TreeRefresh stored for this xref.
                                ObjCol.Add(Nod.Tag)

                            End If

                        End If

                    End If

                Next

                ' The document is locked and the API is called only when this drawing has at least
                ' one ticked entry.
                If ObjCol.Count > 0 Then

                    Using Doc.LockDocument

                        Select PrcNam

                            Case "Bind"

                                DatBas.BindXrefs(ObjCol, True)

                            Case "Reload"

                                DatBas.ReloadXrefs(ObjCol)

                            Case "Unload"

                                DatBas.UnloadXrefs(ObjCol)

                        End Select

                    End Using

                End If

            End If

        Next

        HostApplicationServices.WorkingDatabase = OldDat

    End Sub

    Private Sub GenHtmlReport()

        If XrfTre.Nodes.Count > 0 Then

            ' Title and heading name the active drawing, although the body covers every open
            ' document.
            Dim DwgNam As String = Application.GetSystemVariable("DWGPREFIX") & Application.GetSystemVariable("DWGNAME")
            Dim iFntSt As String = "<font face='Arial' size='10'>"
            Dim iFntEd As String = "</font>"
            Dim iHdrSt As String = "<th>" & iFntSt & "&nbsp;"
            Dim iHdrEd As String = "&nbsp;" & iFntEd & "</th>"
            Dim iColSt As String = "<td>" & iFntSt & "&nbsp;"
            Dim iColEd As String = "&nbsp;" & iFntEd & "</td>"
            Dim CntWrt As New System.Text.StringBuilder(100000)

            CntWrt.Append("<html><body>")
            CntWrt.Append("<title>" & DwgNam & "</title>")
            CntWrt.Append(iFntSt & "<b>Xref Report</b>" & iFntEd & "<br>")
            CntWrt.Append(iFntSt & "<b>" & DwgNam & "</b>" & iFntEd & "<br>")
            CntWrt.Append(iFntSt & Format(Now, "Long Date") & "  " & Format(Now, "Long Time") & iFntEd & "<br>")
            CntWrt.Append(iFntSt)
            CntWrt.Append("<ul>")

            ' Tree depth of the previous entry, used to decide how many nested lists to open or
            ' close.
            Dim CnrLvl As Integer = 0
            Dim NodLst As List(Of TreeNode) = GenForms.GetAllNodes(XrfTre)

            For Each CadNod As TreeNode In NodLst

                Dim PthLst As New List(Of String)(CadNod.FullPath.Split("\"))

                Dim PthNam As String = PthLst(PthLst.Count - 1)
                ' Counting separators in FullPath gives the depth: Session 0, drawing 1, xref 2,
                ' nested xref 3.
                Dim NodLvl As Integer = GenStrings.CharOccurs(CadNod.FullPath, "\")
                Dim LvlPnt As Short = NodLvl - CnrLvl
                Dim HtmAdd As String = ""
                Dim TmpPnt As Integer = 0
                Dim TmpStr As String = ""

                ' Example: moving from a drawing (1) to its xref (2) gives one "<ul>" then "<li>".
                ' Staying at the same level gives "<li>". Moving from level 3 back to 1 gives two
                ' "</ul>" then "<li>".
                If LvlPnt = 0 Then
                    TmpPnt = 1
                    TmpStr = "<li>"
                ElseIf LvlPnt > 0 Then
                    TmpPnt = NodLvl - CnrLvl
                    TmpStr = "<ul>"
                ElseIf LvlPnt < 0 Then
                    TmpPnt = CnrLvl - NodLvl
                    TmpStr = "</ul>"
                End If

                For SthPnt As Integer = 1 To TmpPnt
                    HtmAdd = HtmAdd & TmpStr
                Next

                ' Opening or closing lists leaves no "<li>", so one is added to make each entry a
                ' list item.
                If Not HtmAdd.EndsWith("<li>") Then HtmAdd = HtmAdd & "<li>"
                CntWrt.Append(HtmAdd & PthNam)
                CnrLvl = NodLvl

            Next

            CntWrt.Append("</ul></ul><br>")
            CntWrt.Append("<table style='border-collapse: collapse' border='1' bordercolor='#000000' cellpadding='0'>")
            CntWrt.Append("<tr>")
            CntWrt.Append(iHdrSt & "Name" & iHdrEd)
            CntWrt.Append(iHdrSt & "Status" & iHdrEd)
            CntWrt.Append(iHdrSt & "Type" & iHdrEd)
            CntWrt.Append(iHdrSt & "Count" & iHdrEd)
            CntWrt.Append(iHdrSt & "Date" & iHdrEd)
            CntWrt.Append(iHdrSt & "Size" & iHdrEd)
            CntWrt.Append(iHdrSt & "Path" & iHdrEd)
            CntWrt.Append("</tr>")
            CntWrt.Append("<br>")

            For Each Nod As TreeNode In NodLst

                ' The table skips only the Session root. Drawing rows are bold and carry the file
                ' date, size and folder; xref rows carry the type, status and count.
                If Nod.Level > 0 Then

                    Dim XrfNam As String = Nod.Text
                    Dim DwgSts As String = ""
                    Dim DwgTyp As String = ""
                    Dim DwgCnt As String = ""
                    Dim DwgDat As String = ""
                    Dim DwgSiz As String = ""
                    Dim DwgPth As String = ""
                    Dim DwgFin As String = GenStrings.SplitFirst(Nod.Name, "|")

                    For Each Doc As Document In Application.DocumentManager

                        Dim DatBas As Database = Doc.Database

                        If DatBas.FingerprintGuid.Equals(DwgFin) Then

                            Dim DwgNamBas As String = DatBas.Filename

                            If Nod.Level = 1 Then

                                XrfNam = "<b>" & XrfNam & "</b>"

                                If IO.File.Exists(DwgNamBas) Then

                                    DwgDat = FileDateTime(DwgNamBas)
                                    ' Bytes are shown in thousands-grouped kilobytes. For example,
                                    ' 2,560,000 bytes / 1024 = 2500, shown as "2,500KB".
                                    DwgSiz = Format(FileLen(DwgNamBas) / 1024, "###,###,###") & "KB"
                                    DwgPth = System.IO.Path.GetDirectoryName(DwgNamBas)

                                End If

                            End If

                            ' Drawing nodes have no Tag, so this gives the default id. That id
                            ' fails IsValid and leaves type, status and count blank.
                            Dim BlkIde As ObjectId = Nod.Tag

                            If BlkIde.IsValid Then

                                ' The transaction is opened on the id's own database, because
                                ' nested xref records come from the xref's database rather than
                                ' the host's.
                                Using BlkIde.Database.TransactionManager.StartTransaction

                                    Using BlkRec As BlockTableRecord = BlkIde.GetObject(OpenMode.ForRead)

                                        ' A record that is neither attached nor overlay keeps
                                        ' blank type and status.
                                        If BlkRec.IsFromExternalReference Then

                                            DwgTyp = "Attached"
                                            DwgSts = BlkRec.XrefStatus.ToString

                                        ElseIf BlkRec.IsFromOverlayReference Then

                                            DwgTyp = "Overlay"
                                            DwgSts = BlkRec.XrefStatus.ToString

                                        End If

                                        ' Counts the direct references to the xref's block record,
                                        ' giving how many times it is inserted.
                                        DwgCnt = BlkRec.GetBlockReferenceIds(True, False).Count

                                    End Using

                                End Using

                            End If

                        End If

                    Next

                    CntWrt.Append("<tr>")
                    CntWrt.Append(iColSt & XrfNam & iColEd)
                    CntWrt.Append(iColSt & DwgSts & iColEd)
                    CntWrt.Append(iColSt & DwgTyp & iColEd)
                    ' Only the opening tag is changed, so numeric cells align right and share the
                    ' same closing text.
                    CntWrt.Append(iColSt.Replace("<td>", "<td valign='top' align='right'>") & DwgCnt & iColEd)
                    CntWrt.Append(iColSt & DwgDat & iColEd)
                    CntWrt.Append(iColSt.Replace("<td>", "<td valign='top' align='right'>") & DwgSiz & iColEd)
                    CntWrt.Append(iColSt & DwgPth & iColEd)
                    CntWrt.Append("</tr>")

                End If

            Next

            CntWrt.Append("</table>")
            CntWrt.Append(iFntEd)
            CntWrt.Append("</body></html>")

            ' A fixed name in the temp folder, overwritten by each report and deleted when the
            ' form closes.
            TmpHtm = IO.Path.GetTempPath & "tempfile.htm"

            Using WrtFle As System.IO.StreamWriter = New System.IO.StreamWriter(TmpHtm, False, System.Text.Encoding.Default)
                WrtFle.Write(CntWrt.ToString)
                WrtFle.Close()
            End Using

            ' Opens the report in whatever program is associated with .htm files.
            Process.Start(TmpHtm)

            GenSystem.DoEvents()

        Else

            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Xref Information Found !!!", True)

        End If

    End Sub

    Private Sub GetXrefNodes(ByVal DatBas As Database, ByVal ParNod As String)

        ' Node 0 of this graph is the host drawing, so the loop below starts at 1.
        Dim BasGfx As XrefGraph = DatBas.GetHostDwgXrefGraph(True)

        ' Node 0 is the host drawing itself, so its xrefs start at node 1.
        For cnt As Integer = 1 To BasGfx.NumNodes - 1

            Dim TmpNod As XrefGraphNode = BasGfx.GetXrefNode(cnt)

            ' Only direct xrefs are added here. Nested ones are reached by recursing into a
            ' resolved xref's own database, so keys mirror nesting, such as "G|A" then "G|A|B". An
            ' unresolved xref still gets an entry, but no children.
            If Not TmpNod.IsNested Then

                ' Add raises an error if the same key is already present.
                TmpDic.Add(ParNod & TmpNod.Name, TmpNod.BlockTableRecordId)

                If TmpNod.XrefStatus = XrefStatus.Resolved Then GetXrefNodes(TmpNod.Database, ParNod & TmpNod.Name & "|")

            End If

        Next

    End Sub

    Private Sub TreeRefresh()

        XrfTre.Nodes.Clear()
        XrfTre.SuspendLayout()

        XrfTre.ShowRootLines = False

        ' Icon indices: 0 is Session, 1 is a drawing, 2 is an xref, and 3 is an xref that has
        ' nested xrefs.
        Dim Ras As TreeNode = XrfTre.Nodes.Add("Session", "Session", 0)
        GenForms.TreeViewExt.HideCheckBox(Ras)

        Dim OldDat As Database = Application.DocumentManager.MdiActiveDocument.Database

        For Each Doc As Document In Application.DocumentManager

            Dim DatBas As Database = Doc.Database
            ' The fingerprint becomes the drawing node's Name, so xref keys starting with it find
            ' this node.
            Dim DatKey As String = DatBas.FingerprintGuid
            Dim DatNam As String = IO.Path.GetFileNameWithoutExtension(Doc.Name)

            GenForms.TreeViewExt.HideCheckBox(Ras.Nodes.Add(DatKey, DatNam, 1))

            Using DatTrn As Transaction = DatBas.TransactionManager.StartTransaction

                ' Each document becomes the working database while its graph is read; the original
                ' one is restored after the loop.
                HostApplicationServices.WorkingDatabase = DatBas
                GetXrefNodes(DatBas, DatKey & "|")

                If TmpDic.Count > 0 Then

                    For Each KayPar As KeyValuePair(Of String, ObjectId) In TmpDic

                        Dim NodPar As TreeNode = Nothing
                        Dim TmpStr As String = KayPar.Key
                        ' The key is split at its last "|". For example, "G|A|B" gives the parent
                        ' key "G|A" and the text "B", while "G|A" gives the drawing node "G".
                        Dim TmpPnt As Integer = TmpStr.LastIndexOf("|")
                        Dim FulPat As String = TmpStr.Substring(0, TmpPnt)
                        ' Searches every level by node Name; the sorted order of TmpDic means the
                        ' parent was added earlier.
                        Dim PatNod As TreeNode() = XrfTre.Nodes.Find(FulPat, True)

                        If PatNod.Length > 0 Then

                            NodPar = PatNod(0)

                            ' A parent above level 1 is itself an xref, so it gets the icon for
                            ' xrefs with nested xrefs.
                            If NodPar.Level > 1 Then

                                NodPar.ImageIndex = 3
                                NodPar.SelectedImageIndex = 3

                            End If

                        End If

                        Dim NodChd As TreeNode = NodPar.Nodes.Add(TmpStr, TmpStr.Substring(TmpPnt + 1), 2)

                        NodChd.SelectedImageIndex = 2
                        NodChd.Tag = KayPar.Value

                    Next

                    ' Emptied so the next document's graph starts from nothing.
                    TmpDic.Clear()

                End If
                DatTrn.Commit()

            End Using

        Next

        HostApplicationServices.WorkingDatabase = OldDat

        XrfTre.ExpandAll()
        XrfTre.ResumeLayout()
        XrfTre.Nodes.Item(0).EnsureVisible()

        ' The detail fields are cleared because no node is selected in the rebuilt tree.
        StoNam.Text = ""
        DatOne.Text = ""
        DatTwo.Text = ""
        DatDif.Text = ""

    End Sub

End Class
