Imports System.Drawing

Imports System.Text
Imports System.Collections.Generic

Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Windows.Forms

Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Teigha.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Imports Ap = Bricscad.ApplicationServices
Imports Db = Teigha.DatabaseServices
Imports Ed = Bricscad.EditorInput
Imports Gm = Autodesk.AutoCAD.Geometry
Imports Rt = Autodesk.AutoCAD.Runtime

Imports DNS_Types=DotNetSupp.GenTypeDef


Partial Public Module ObjCmdUtils

#Region "Glue Lines"

    Public Sub GlueLines()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' strUtil is the registry key under which the last chosen option is kept, so the next run
        ' offers it again as the default.
        Dim strUtil As String = "ObjGluLin"
        Dim uPrtKywOpt As New Ed.PromptKeywordOptions(vbCrLf & "DS> Option:")
        uPrtKywOpt.Keywords.Add("Grid")
        uPrtKywOpt.Keywords.Add("Pair")
        ' The default keyword is read from the registry and falls back to "Pair" when nothing has
        ' been stored yet.
        uPrtKywOpt.Keywords.Default = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", strUtil, "TopOpt", "Pair"))
        Dim uPrtKywRes As Ed.PromptResult = SupExtEditor.ActEdt.GetKeywords(uPrtKywOpt)

        If uPrtKywRes.Status = PromptStatus.OK Then

            ' The choice is written back only after a confirmed prompt, so a cancelled prompt
            ' leaves the stored default unchanged.
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", strUtil, "TopOpt", uPrtKywRes.StringResult)

            Select Case uPrtKywRes.StringResult
                Case "Grid"

                    ' The DxfCode.Start filter limits the selection to LINE entities, which the
                    ' later implicit conversion of each opened object to Db.Line depends on.
                    Dim typValLst As New List(Of TypedValue)
                    typValLst.Add(New TypedValue(DxfCode.Start, "LINE"))

                    SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Line Objects ...")
                    Dim slcFil As New SelectionFilter(typValLst.ToArray)
                    Dim uPrtSSG As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(slcFil)

                    If uPrtSSG.Status = PromptStatus.OK Then

                        ' Each key is a rounded shared coordinate (Y for horizontal lines, X for
                        ' vertical ones) and its list gathers end coordinates along that axis. For
                        ' example, lines (0,5)-(10,5) and (8,5)-(20,5) both land under key 5 with
                        ' values 0, 10, 8 and 20, so one line from X 0 to X 20 replaces them.
                        Dim dicHorLns As New Dictionary(Of Double, List(Of Double))
                        Dim dicVerLns As New Dictionary(Of Double, List(Of Double))
                        ' Only lines that pass the horizontal or vertical test are listed for
                        ' erasing. Any other line is neither erased nor merged.
                        Dim lstEra As New List(Of Db.ObjectId)

                        ' The Try/Finally disposes the transaction on every path. If an exception
                        ' skips Commit, the transaction is disposed without being committed.
                        Dim tra As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Try

                            Dim lin As Db.Line
                            Dim seg As Segment
                            Dim lngTpv As Double

                            For Each oid As Db.ObjectId In uPrtSSG.Value.GetObjectIds
                                lin = oid.GetObject(OpenMode.ForRead)
                                seg = New Segment(lin.StartPoint, lin.EndPoint)
                                ' The Segment built from the two end points decides the class. The
                                ' horizontal test runs first, so a line is never put in both
                                ' dictionaries.
                                If seg.IsHorz(5) Then
                                    lstEra.Add(oid)
                                    ' The group key comes from the start point only, rounded with
                                    ' RoundTo(…, 8), so lines whose start Y rounds to the same
                                    ' value share one entry.
                                    lngTpv = DotNetSupp.GenDouble.RoundTo(lin.StartPoint.Y, 8)
                                    If Not dicHorLns.ContainsKey(lngTpv) Then
                                        dicHorLns.Add(lngTpv, New List(Of Double)(New Double() {DotNetSupp.GenDouble.RoundTo(lin.StartPoint.X, 8), _
                                                                                                DotNetSupp.GenDouble.RoundTo(lin.EndPoint.X, 8)}))
                                    Else
                                        ' Later lines at an existing key just add their two X
                                        ' values. Only the smallest and largest values matter when
                                        ' the merged line is drawn.
                                        dicHorLns(lngTpv).Add(lin.StartPoint.X)
                                        dicHorLns(lngTpv).Add(lin.EndPoint.X)
                                    End If
                                ElseIf seg.IsVert(5) Then
                                    lstEra.Add(oid)
                                    ' Vertical lines are grouped the same way, keyed by the
                                    ' rounded start X and collecting Y values.
                                    lngTpv = DotNetSupp.GenDouble.RoundTo(lin.StartPoint.X, 8)
                                    If Not dicVerLns.ContainsKey(lngTpv) Then
                                        dicVerLns.Add(lngTpv, New List(Of Double)(New Double() {DotNetSupp.GenDouble.RoundTo(lin.StartPoint.Y, 8), _
                                                                                                DotNetSupp.GenDouble.RoundTo(lin.EndPoint.Y, 8)}))
                                    Else
                                        dicVerLns(lngTpv).Add(lin.StartPoint.Y)
                                        dicVerLns(lngTpv).Add(lin.EndPoint.Y)
                                    End If
                                End If
                            Next

                            ' The originals are erased before the merged lines are added.
                            SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, lstEra)

                            ' Each horizontal key yields one new line in the active space from
                            ' (minimum X, key) to (maximum X, key).
                            For Each kvp In dicHorLns
                                SupExtBlockRec.AddLine(SupExtEditor.ActSpc, _
                                                       DotNetSupp.GenDouble.Minimum(kvp.Value), _
                                                       kvp.Key, _
                                                       DotNetSupp.GenDouble.Maximum(kvp.Value), _
                                                       kvp.Key)
                            Next

                            ' Each vertical key yields one line from (key, minimum Y) to (key,
                            ' maximum Y).
                            For Each kvp In dicVerLns
                                SupExtBlockRec.AddLine(SupExtEditor.ActSpc, _
                                                       kvp.Key, _
                                                       DotNetSupp.GenDouble.Minimum(kvp.Value), _
                                                       kvp.Key, _
                                                       DotNetSupp.GenDouble.Maximum(kvp.Value))
                            Next

                            tra.Commit()

                        Finally
                            If tra IsNot Nothing Then tra.Dispose()
                        End Try

                    End If

                Case "Pair"

                    Dim uPrtEnt As New Ed.PromptEntityOptions("DS> Pick Primary Segment:")
                    uPrtEnt.SetRejectMessage(vbCrLf & "Select only line objects !!!")
                    ' With the exact-match flag set to True, only Line entities are accepted, and
                    ' any other pick shows the reject message.
                    uPrtEnt.AddAllowedClass(GetType(Db.Line), True)
                    Dim uPrtResPrm As Ed.PromptEntityResult = SupExtEditor.ActEdt.GetEntity(uPrtEnt)

                    If uPrtResPrm.Status = PromptStatus.OK Then

                        Dim usrEntPrm As Db.Line
                        Dim usrEntSec As Db.Line

                        Dim uPrtQus As New Ed.PromptEntityOptions("DS> Pick Secondary Segment:")
                        uPrtQus.SetRejectMessage(vbCrLf & "Select only line objects !!!")
                        uPrtQus.AddAllowedClass(GetType(Db.Line), True)
                        Dim uPrtResSec As Ed.PromptEntityResult = SupExtEditor.ActEdt.GetEntity(uPrtQus)

                        If uPrtResSec.Status = PromptStatus.OK Then
                            ' Both lines are opened for write in one transaction, so the stretch
                            ' and the erase are committed together.
                            Dim tansaction As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            Try
                                usrEntPrm = uPrtResPrm.ObjectId.GetObject(OpenMode.ForWrite)
                                usrEntSec = uPrtResSec.ObjectId.GetObject(OpenMode.ForWrite)

                                ' Four end-point pairings are measured, and the largest distance
                                ' picks the two outer ends. Example with primary (0,0)-(10,0) and
                                ' secondary (12,0)-(20,0): SSE is 20, ESS is 2, SSS is 12 and EEE
                                ' is 10, so the primary becomes (0,0)-(20,0).
                                Dim distSSE As Double = SupExtMath.Distance(usrEntPrm.StartPoint, usrEntSec.EndPoint, False)
                                Dim distESS As Double = SupExtMath.Distance(usrEntPrm.EndPoint, usrEntSec.StartPoint, False)
                                Dim distSSS As Double = SupExtMath.Distance(usrEntPrm.StartPoint, usrEntSec.StartPoint, False)
                                Dim distEEE As Double = SupExtMath.Distance(usrEntPrm.EndPoint, usrEntSec.EndPoint, False)

                                Dim lstLen As New List(Of Double)(New Double() {distSSE, distESS, distSSS, distEEE})
                                Dim maxLen As Double = DotNetSupp.GenDouble.Maximum(lstLen)

                                Dim Ps1 As Point3d
                                Dim Pe2 As Point3d

                                ' The maximum is compared exactly with the same computed values,
                                ' so a branch always matches it. On ties the order SSE, ESS, SSS,
                                ' EEE decides.
                                If maxLen.Equals(distSSE) Then
                                    Ps1 = usrEntPrm.StartPoint
                                    Pe2 = usrEntSec.EndPoint
                                ElseIf maxLen.Equals(distESS) Then
                                    Ps1 = usrEntPrm.EndPoint
                                    Pe2 = usrEntSec.StartPoint
                                ElseIf maxLen.Equals(distSSS) Then
                                    Ps1 = usrEntPrm.StartPoint
                                    Pe2 = usrEntSec.StartPoint
                                ElseIf maxLen.Equals(distEEE) Then
                                    Ps1 = usrEntPrm.EndPoint
                                    Pe2 = usrEntSec.EndPoint
                                End If

                                ' The primary line keeps its ObjectId, layer and other properties.
                                ' Only its end points move.
                                usrEntPrm.StartPoint = Ps1
                                usrEntPrm.EndPoint = Pe2
                                ' The secondary line is erased, so one line spans the whole pair.
                                usrEntSec.Erase()

                                tansaction.Commit()

                            Finally
                                If tansaction IsNot Nothing Then tansaction.Dispose()
                            End Try

                        End If

                    End If

            End Select
        End If

    End Sub

#End Region

#Region "Handle"

    ''' <summary>
    ''' Each option works on entity handles: Copy puts them on the clipboard, Erase reads them back
    ''' from it, and Highlight, List and Zoom each take one entered handle. Obtain reports a picked
    ''' object's handle and Swap exchanges the identities of two picked objects.
    ''' </summary>
    Public Sub HandleCmds()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim pStatus As PromptStatus
        Dim strUtil As String = "ObjHndCmd"

        Dim promptOptions As New PromptKeywordOptions(vbCrLf & "DS> Handle:")
        promptOptions.Keywords.Add("Copy")
        promptOptions.Keywords.Add("Erase")
        promptOptions.Keywords.Add("Highlight")
        promptOptions.Keywords.Add("List")
        promptOptions.Keywords.Add("Obtain")
        promptOptions.Keywords.Add("Swap")
        promptOptions.Keywords.Add("Zoom")
        ' The last used option is read from the registry as the default, with "Zoom" used when
        ' none has been stored.
        promptOptions.Keywords.Default = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", strUtil, "PriOpt", "Zoom"))
        Dim promptTopOptsResult As PromptResult = SupExtEditor.ActEdt.GetKeywords(promptOptions)
        pStatus = promptTopOptsResult.Status

        ' Both OK and RejectedInput statuses save the result and reach the Select Case.
        If (pStatus = PromptStatus.OK) Or _
                (pStatus = PromptStatus.RejectedInput) Then
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", strUtil, "PriOpt", promptTopOptsResult.StringResult)

            Select Case promptTopOptsResult.StringResult
                Case "Copy"

                    Dim pEntSet As PromptSelectionOptions = New PromptSelectionOptions()
                    pEntSet.MessageForAdding = vbLf & "DS> Select Objects: "
                    Dim pResSel As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(pEntSet)
                    If pResSel.Status = PromptStatus.OK Then

                        Dim sbr As New StringBuilder
                        Dim ids As ObjectId
                        For Each ids In pResSel.Value.GetObjectIds()
                            ' Each handle is written as a hexadecimal string on its own line. This
                            ' is the text the Erase option reads back from the clipboard.
                            Dim myIntValue As String = ids.Handle.Value.ToString("X")
                            sbr.AppendLine(myIntValue)
                        Next

                        ' The clipboard is cleared first, so it ends up holding only the new
                        ' handle list.
                        Clipboard.Clear()
                        Clipboard.SetText(sbr.ToString)

                    End If

                Case "Erase"

                    If Clipboard.ContainsText Then

                        ' The clipboard text is split at carriage returns. Each piece is passed to
                        ' ObjMix2Oid, and pieces that give no valid ObjectId are skipped.
                        Dim lngLine As List(Of String) = New List(Of String)(Clipboard.GetText.Split(vbCr))

                        If lngLine.Count > 0 Then
                            Dim tra As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            Try

                                Dim idn As ObjectId
                                Dim ent As Entity

                                For Each lin As String In lngLine
                                    idn = SupExtObjectId.ObjMix2Oid(lin)
                                    If idn.IsValid Then
                                        ' Every resolved object is opened for write and erased in
                                        ' the same transaction, so nothing is erased unless the
                                        ' loop reaches Commit.
                                        ent = idn.GetObject(OpenMode.ForWrite)
                                        ent.Erase()
                                    End If
                                Next

                                tra.Commit()

                            Finally
                                If tra IsNot Nothing Then
                                    tra.Dispose()
                                End If
                            End Try
                        End If

                    End If

                Case "Highlight"

                    Dim pntSjw As PromptStringOptions = New PromptStringOptions(vbCrLf & "DS> Enter Handle:")
                    Dim pntSre As PromptResult = SupExtEditor.ActEdt.GetString(pntSjw)

                    If pntSre.Status = PromptStatus.OK Then

                        ' The entered text is converted by ToInteger and then resolved to an
                        ' ObjectId through ObjMix2Oid.
                        Dim intInp As Integer = DotNetSupp.GenStrings.ToInteger(pntSre.StringResult)
                        Dim tra As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Try

                            Dim idn As ObjectId = SupExtObjectId.ObjMix2Oid(intInp)
                            ' TryCast gives Nothing when the object is not an Entity, and in that
                            ' case nothing is highlighted.
                            Dim ent As Entity = If(idn.IsValid, TryCast(idn.GetObject(OpenMode.ForRead), Entity), Nothing)
                            If ent IsNot Nothing Then ent.Highlight()
                            tra.Commit()

                        Finally
                            If tra IsNot Nothing Then tra.Dispose()
                        End Try

                    End If

                Case "List"

                    Dim pntSjw As PromptStringOptions = New PromptStringOptions(vbCrLf & "DS> Enter Handle:")
                    Dim pntSre As PromptResult = SupExtEditor.ActEdt.GetString(pntSjw)

                    If pntSre.Status = PromptStatus.OK Then

                        ' Empty echoes before and after the listing set the output of ent.List
                        ' apart from the surrounding prompt text.
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbCr, True)
                        Dim intInp As Integer = DotNetSupp.GenStrings.ToInteger(pntSre.StringResult)
                        Dim tra As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Try

                            Dim idn As ObjectId = SupExtObjectId.ObjMix2Oid(intInp)
                            Dim ent As Entity = If(idn.IsValid, TryCast(idn.GetObject(OpenMode.ForRead), Entity), Nothing)
                            If ent IsNot Nothing Then ent.List()
                            tra.Commit()

                        Finally
                            If tra IsNot Nothing Then tra.Dispose()
                        End Try
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbCr, True)

                    End If

                Case "Obtain"

                    Dim uPrtEns As New Ed.PromptEntityOptions(vbCrLf & "DS> Select Object:")
                    Dim uRetVal As Ed.PromptEntityResult = SupExtEditor.ActEdt.GetEntity(uPrtEns)

                    If uRetVal.Status = PromptStatus.OK Then
                        ' Both the hexadecimal handle and the ObjectId text are printed for the
                        ' picked object.
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbCrLf & "DS> Handle: " & _
                                                 uRetVal.ObjectId.Handle.Value.ToString("X") & _
                                                 ", ObjectId: " & SupExtObjectId.AsString(uRetVal.ObjectId), True)
                    End If

                Case "Swap"

                    Dim uPrtRes As PromptEntityResult
                    Dim uPrtEntSrc As New Ed.PromptEntityOptions(vbCrLf & "DS> First Object:")
                    uPrtRes = SupExtEditor.ActEdt.GetEntity(uPrtEntSrc)

                    If uPrtRes.Status = PromptStatus.OK Then

                        Dim uPrtEntDst As Ed.PromptEntityResult
                        Dim uPrtDst As New Ed.PromptEntityOptions(vbCrLf & "DS> Second Object:")
                        uPrtEntDst = SupExtEditor.ActEdt.GetEntity(uPrtDst)

                        If uPrtEntDst.Status = PromptStatus.OK Then

                            ' Both handles are echoed before the swap, so the user can see which
                            ' identities are being exchanged.
                            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Handles: " & uPrtRes.ObjectId.Handle.Value.ToString("X") & _
                                                    " <> " & uPrtEntDst.ObjectId.Handle.Value.ToString("X"), True)

                            Dim DbsTra As Db.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            Try
                                Dim dbsEntSource As Db.Entity = uPrtRes.ObjectId.GetObject(OpenMode.ForWrite)
                                Dim dbsEntTarget As Db.Entity = uPrtEntDst.ObjectId.GetObject(OpenMode.ForWrite)
                                ' SwapIdWith exchanges the identities of the two entities. The two
                                ' True arguments also swap their extended data and extension
                                ' dictionaries.
                                dbsEntSource.SwapIdWith(dbsEntTarget.ObjectId, True, True)
                                DbsTra.Commit()
                            Finally
                                If DbsTra IsNot Nothing Then DbsTra.Dispose()
                            End Try

                        End If

                    End If

                Case "Zoom"

                    Dim pntSjw As PromptStringOptions = New PromptStringOptions(vbCrLf & "DS> Enter Handles:")
                    Dim pntSre As PromptResult = SupExtEditor.ActEdt.GetString(pntSjw)

                    If pntSre.Status = PromptStatus.OK Then

                        ' A single integer is read from the entered text and resolved through
                        ' ObjMix2Oid.
                        Dim intHdn As Integer = DotNetSupp.GenStrings.ToInteger(pntSre.StringResult)
                        Dim tra As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Try

                            Dim idn As ObjectId = SupExtObjectId.ObjMix2Oid(intHdn)
                            If idn.IsValid Then
                                Try
                                    ' An object that is not an Entity raises InvalidCastException
                                    ' here. The Catch block handles it, and no zoom is done.
                                    Dim dbEnt As Entity = idn.GetObject(OpenMode.ForRead)
                                    Dim dbl3d As Extents3d = dbEnt.GeometricExtents
                                    ' The view is zoomed to the entity's geometric extents.
                                    SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, dbl3d.MinPoint, dbl3d.MaxPoint, 0.05F)
                                Catch ex As InvalidCastException
                                    Dim dbObt As DBObject = idn.GetObject(OpenMode.ForRead)
                                    Dim brkObj As Integer = 0
                                End Try

                            End If

                            tra.Commit()

                        Finally
                            If tra IsNot Nothing Then tra.Dispose()
                        End Try

                    End If

            End Select

        End If

    End Sub

#End Region

#Region "Hyper Launch"

    ''' <summary>
    ''' The picked object's handle value arrives in objId, and each hyperlink on the object is
    ''' echoed and then started as a process.
    ''' </summary>
    Public Sub HyperLaunch()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim objId As Long = 0
        Dim lcnPnt As New GenTypeDef.PointXYZ

        ' PmtGetObject returns True only when an object was picked, and it fills objId and lcnPnt
        ' by reference.
        If AcdApp.PmtGetObject("DS> Select Object: ", objId, lcnPnt, "*", "") Then

            Dim db = Ap.Application.DocumentManager.MdiActiveDocument.Database
            Dim tra As Db.Transaction = db.TransactionManager.StartTransaction()
            Dim fulNam As String

            Try
                ' The Long value from the pick is turned back into a Handle to look up the
                ' ObjectId. False asks for an existing id only, so nothing is created.
                Dim oid As Db.ObjectId = db.GetObjectId(False, New Db.Handle(objId), 0)
                Dim ent As Db.Entity = tra.GetObject(oid, OpenMode.ForWrite)
                If ent.Hyperlinks.Count > 0 Then
                    For Each Hpl As Db.HyperLink In ent.Hyperlinks
                        fulNam = Hpl.Name
                        ' Relative hyperlink names are resolved through GetRelativeRev against the
                        ' current drawing's full name before they are launched.
                        If DotNetSupp.GenSystem.IsRelativeName(Hpl.Name) Then
                            fulNam = DotNetSupp.GenSystem.GetRelativeRev(SupExtEditor.FullName(SupExtEditor.ActEdt), fulNam)
                        End If
                        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> [" & fulNam & "]")
                        ' Process.Start passes the resolved name to the system, which opens it
                        ' with whatever program is registered for it.
                        Process.Start(fulNam)
                    Next
                End If
            Finally
                If tra IsNot Nothing Then tra.Dispose()
            End Try

        End If

    End Sub

#End Region

#Region "Process Layers By Color"

    ''' <summary>
    ''' Each selected object with an explicit color is moved to a layer named from the prefix and
    ''' its three-digit color index. The object is then set to ByLayer, so it looks the same as
    ''' before.
    ''' </summary>
    Public Sub LayerByColor()

        'Purpose : Adds a prefix to all layer name eg: NewPrefix-032 
        'Routine : This command looks for all the objects inside a selection set and and creates 
        '          a string out of the ColorIndex property. A prefix enteredis added to the string.
        '          The string becomes the new layer and reassigns all objects to the new layer.

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim uPrtSSt As Ed.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection

        If uPrtSSt.Status = PromptStatus.OK Then

            Dim lstSSt As List(Of Db.ObjectId) = New List(Of Db.ObjectId)(uPrtSSt.Value.GetObjectIds)
            Dim pntStr As Ed.PromptStringOptions = New PromptStringOptions(vbCrLf & "DS> Prefix (Enter for none):")
            Dim uPrtRes As Ed.PromptResult = SupExtEditor.ActEdt.GetString(pntStr)

            If uPrtRes.Status = PromptStatus.OK Then

                Dim lstIvc As List(Of String) = New List(Of String)(New String() {"\", "<", ">", "/", "?", """", ":", ";", "*", "|", ",", "=", "`"})
                ' ValidName checks the prefix. If it fails, nothing is changed and only the
                ' invalid-character message is shown.
                If SupExtEditor.ValidName(SupExtEditor.ActEdt, uPrtRes.StringResult) Then

                    ' The start time feeds the elapsed-seconds report at the end.
                    Dim sttDrt As Date = Now

                    ' dicLay maps layer names to their ids. It is filled from the layer table
                    ' first, so existing layers are reused instead of being created again.
                    Dim dicLay As Dictionary(Of String, ObjectId) = New Dictionary(Of String, ObjectId)
                    Dim strNew As String

                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Processing Objects ... ", False)
                    ' DoEvents gives the host a chance to show the progress message before the
                    ' loop runs.
                    DotNetSupp.GenSystem.DoEvents()

                    Dim uTraSS As Db.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                    Try

                        Dim uDbsLay As Db.LayerTable = SupExtDatabase.ActDbs.LayerTableId.GetObject(OpenMode.ForRead)
                        For Each ltbId As ObjectId In uDbsLay
                            Dim uDbsLtr As LayerTableRecord = ltbId.GetObject(OpenMode.ForRead)
                            dicLay.Add(uDbsLtr.Name, uDbsLtr.ObjectId)
                        Next

                        For Each uOid As Db.ObjectId In lstSSt

                            Dim uDbsEnt As Db.Entity = uTraSS.GetObject(uOid, OpenMode.ForWrite)
                            ' Color index 0 (ByBlock) and 256 (ByLayer) are skipped, so only
                            ' objects with an explicit color are processed.
                            If uDbsEnt.ColorIndex = 0 OrElse uDbsEnt.ColorIndex = 256 Then Continue For
                            ' The "000" format pads the index to three digits. For example, prefix
                            ' "Wall-" with color 32 gives "Wall-032", and an empty prefix gives
                            ' "032".
                            strNew = uPrtRes.StringResult & uDbsEnt.ColorIndex.ToString("000")

                            If Not dicLay.ContainsKey(strNew) Then
                                ' A missing layer is created with the same color index and cached,
                                ' so later objects of that color reuse it.
                                dicLay.Add(strNew, SupExtDatabase.LayerAdd(SupExtDatabase.ActDbs, strNew, uDbsEnt.ColorIndex))
                            End If

                            ' The object is moved to the layer, and ColorIndex 256 (ByLayer) makes
                            ' it show that layer's color, which equals its old color.
                            uDbsEnt.LayerId = dicLay(strNew)
                            uDbsEnt.ColorIndex = 256

                        Next

                        uTraSS.Commit()

                    Finally
                        If uTraSS IsNot Nothing Then uTraSS.Dispose()
                    End Try

                    ' The elapsed time since the start is reported in seconds with four decimal
                    ' places.
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Processing Objects ... " & Now.Subtract(sttDrt).TotalSeconds.ToString("0.0000 Seconds"), True)

                    DotNetSupp.GenSystem.DoEvents()

                Else
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Invalid Character in Specified Prefix !!!", True)
                End If

            End If

        End If

    End Sub

#End Region

End Module
