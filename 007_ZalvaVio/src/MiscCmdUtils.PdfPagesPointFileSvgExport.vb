' Three commands that move geometry between files and the drawing. PdfPages attaches successive
' pages of a chosen PDF as underlays in the space from ActSpc. It stacks them in columns of at
' most a given row count and then zooms to them. PointFile reads three-field text lines, with the
' separator and X/Y order chosen by the open dialog's filter, and adds a DBPoint to model space
' for each. SvgExport writes the selected entities as SVG elements placed against the selection's
' extents. It scales them inside a transaction that is aborted, so the drawing is unchanged.
Imports System.IO
Imports System.Security
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha
Imports Teigha.BoundaryRepresentation
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports DotNetSupp
Imports SupExt
Imports SupExt.SupExtEditor
Imports SupExt.SupExtDatabase
Imports System.Text
Imports System.Collections.Generic

Partial Public Module MiscCmdUtils
    ''' <summary>
    ''' Prompts in turn for the PDF file, the lower-left start point, a page range and a maximum row
    ''' count. Any cancelled prompt jumps to X99 and ends the command before the database is
    ''' touched. The page loop then places each page below the previous one and starts a new column
    ''' after the given number of rows.
    ''' </summary>
    Public Sub PdfPages()
        '================================================================
        Dim PdfFil, PagRng As String
        Dim oPs1 As PromptPointOptions
        Dim oPs2 As PromptStringOptions
        Dim oPs3 As PromptIntegerOptions
        Dim BegPag As Int32
        Dim EndPag As Int32
        Dim ZomExt As Extents3d
        Dim InsPnt As Point3d
        Dim CurDbs As Teigha.DatabaseServices.Database
        Dim BlkTbl As BlockTable
        Dim BlkRec As BlockTableRecord
        Dim NodDic As DBDictionary
        Dim DicKey As String
        Dim DefOid As ObjectId
        Dim PdfDic As DBDictionary
        Dim RowCnt As Int32
        Dim MaxWid As Double
        Dim PagExt As Extents3d
        Dim RngLst As List(Of String)
        Dim PntRes As PromptPointResult
        Dim StrRes As PromptResult
        Dim IntRes As PromptIntegerResult

        Using FilDlg As New OpenFileDialog()
            FilDlg.Filter = "Portable Document Files (*.pdf)|*.pdf"
            FilDlg.Title = "Select File"
            '----------------------------------------------------------------
            If FilDlg.ShowDialog() <> DialogResult.OK Then GoTo X99
            PdfFil = FilDlg.FileName
            '----------------------------------------------------------------
            oPs1 = New PromptPointOptions(vbCrLf & "DS> Starting Point (LowerLeft):")
            PntRes = SupExtEditor.ActEdt.GetPoint(oPs1)
            If PntRes.Status <> PromptStatus.OK Then GoTo X99
            '----------------------------------------------------------------
            oPs2 = New PromptStringOptions(vbCrLf & "DS> Page Range (Enter for All):")
            StrRes = SupExtEditor.ActEdt.GetString(oPs2)
            If StrRes.Status <> PromptStatus.OK Then GoTo X99
            PagRng = StrRes.StringResult
            '----------------------------------------------------------------
            oPs3 = New PromptIntegerOptions(vbCrLf & "DS> Maximum Number of Rows:")
            ' Pressing Enter accepts 999 rows, which together with the default range of 999 pages
            ' keeps every page in one column.
            oPs3.DefaultValue = 999
            IntRes = SupExtEditor.ActEdt.GetInteger(oPs3)
            If IntRes.Status <> PromptStatus.OK Then GoTo X99
            '----------------------------------------------------------------
            '                @#@#@#@#@#@#@#@#@#@#@#@#
            '----------------------------------------------------------------
            BegPag = 1
            ' Without a dash the range stays 1 to 999, even when a single page number is typed.
            ' "3-7" splits into BegPag 3 and EndPag 7.
            EndPag = 999
            If PagRng.Contains("-") Then
                RngLst = New List(Of String)(PagRng.Split(New Char() {"-"c}))
                BegPag = GenStrings.ToInteger(RngLst(0))
                EndPag = GenStrings.ToInteger(RngLst(1))
            End If
            ZomExt = New Extents3d()
            InsPnt = PntRes.Value
            CurDbs = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using CurTrn As Teigha.DatabaseServices.Transaction = CurDbs.TransactionManager.StartTransaction()

                BlkTbl = CType(CurDbs.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                BlkRec = ActSpc()
                ' The named objects dictionary is opened for write so that the PDF definitions
                ' dictionary can be created under the key the underlay API gives for PdfDefinition
                ' when the drawing has none yet.
                NodDic = CType(CurDbs.NamedObjectsDictionaryId.GetObject(OpenMode.ForWrite), DBDictionary)
                DicKey = UnderlayDefinition.GetDictionaryKey(GetType(PdfDefinition))
                If Not NodDic.Contains(DicKey) Then
                    Using NewDic As New DBDictionary()
                        NodDic.SetAt(DicKey, NewDic)
                        CurTrn.AddNewlyCreatedDBObject(NewDic, True)
                    End Using
                End If
                DefOid = ObjectId.Null
                ' Every page definition made in the loop below is stored in this one dictionary.
                PdfDic = CType(NodDic.GetAt(DicKey).GetObject(OpenMode.ForWrite), DBDictionary)
                RowCnt = 0
                MaxWid = 0
                ' With the default range, the loop ends at the first page that fails to load, not
                ' at page 999. It also ends at the first loaded page whose reference is 0.25 units
                ' or less in width or height.
                For PagNum As Int32 = BegPag To EndPag
                    Using PdfDef As New PdfDefinition()
                        ' SourceFileName and ItemName choose the file and page for this
                        ' definition. Loaded is checked before anything is added to the database.
                        PdfDef.SourceFileName = PdfFil : PdfDef.ItemName = PagNum.ToString
                        If PdfDef.Loaded Then
                            ' Each page gets its own key, file name without extension plus page
                            ' number, so "site.pdf" page 3 is stored as "site_3".
                            DicKey = System.IO.Path.GetFileNameWithoutExtension(PdfFil) & "_" & PdfDef.ItemName
                            DefOid = PdfDic.SetAt(DicKey, PdfDef) : CurTrn.AddNewlyCreatedDBObject(PdfDef, True)
                            ' An invalid id jumps to NI00, which lies just before End Using.
                            ' Control then falls through to NI01, so the page is skipped but still
                            ' counts as a row.
                            If Not DefOid.IsValid Then GoTo NI00
                            PagExt = New Extents3d()
                            Using PdfRef As New PdfReference()
                                PdfRef.DefinitionId = DefOid : PdfRef.Position = InsPnt
                                ' The reference is set to unit scale and zero rotation before its
                                ' extents are read. PagExt stays available after the Using block,
                                ' because the placement step below needs this page's width and
                                ' height.
                                PdfRef.ScaleFactors = New Scale3d(1, 1, 1) : PdfRef.Rotation = 0 : PagExt = PdfRef.GeometricExtents
                                ' A page is appended only when its extents exceed 0.25 units both
                                ' ways. Otherwise the Using block disposes the unused reference.
                                If SupExtExtents3d.Width(PagExt) > 0.25 AndAlso SupExtExtents3d.Height(PagExt) > 0.25 Then
                                    BlkRec.AppendEntity(PdfRef) : CurTrn.AddNewlyCreatedDBObject(PdfRef, True)
                                End If
                            End Using
                            If SupExtExtents3d.Width(PagExt) > 0.25 AndAlso SupExtExtents3d.Height(PagExt) > 0.25 Then
                                ' The next page starts one unit below this one's height: from
                                ' start Y 0 with a page 11 high, the next insertion Y is 0 - 11 -
                                ' 1 = -12.
                                InsPnt = New Point3d(InsPnt.X, InsPnt.Y - SupExtExtents3d.Height(PagExt) - 1, 0)
                                ' MaxWid is the widest page so far and is never reset, so each column
                                ' step uses the widest page of all earlier columns. ZomExt collects
                                ' the extents used for the final zoom.
                                MaxWid = Math.Max(MaxWid, SupExtExtents3d.Width(PagExt)) : If SupExtExtents3d.IsValid(ZomExt) Then ZomExt.AddExtents(PagExt) Else ZomExt = PagExt
                                ' Jumping to NI01 passes over Exit For, so only a placed page
                                ' keeps the loop going. A loaded page that is too small falls
                                ' through to Exit For.
                                GoTo NI01
                            End If
                        End If
                        Exit For
NI00:
                    End Using
' When RowCnt reaches the row limit it returns to 0, and the next column starts at the original Y,
' MaxWid + 1 to the right. For example, start X 0 and widest page 8.5 put the next column at X
' 9.5. A limit of 0 or less is never reached, so all pages then stay in one column.
NI01:               RowCnt += 1 : If RowCnt = IntRes.Value Then RowCnt = 0 : InsPnt = New Point3d(InsPnt.X + MaxWid + 1, PntRes.Value.Y, 0)
                Next
                ' Commit keeps the new dictionary, the placed references and every definition
                ' added by SetAt. That includes the definition of a loaded page that was too small
                ' to place.
                CurTrn.Commit()
            End Using
            ' ZomExt gains extents only from placed pages; the zoom runs only when IsValid accepts it.
            If SupExtExtents3d.IsValid(ZomExt) Then SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, ZomExt.MinPoint, ZomExt.MaxPoint, 0.0F)
        End Using
' Target of every cancelled prompt. Jumping here leaves the dialog's Using block, so the dialog is
' still disposed.
X99:
    End Sub
    ''' <summary>
    ''' Reads the chosen file line by line inside one transaction and appends a DBPoint to model
    ''' space for each line that yields exactly three fields. Progress is reported from the reader's
    ''' byte position.
    ''' </summary>
    Public Sub PointFile()
        Dim FilDlg As OpenFileDialog
        Dim FilNam As String
        Dim CurDbs As Database
        Const TabStr As String = vbTab
        Dim SpcOid As ObjectId
        Dim BlkRec As BlockTableRecord
        Dim NrmVec As Vector3d
        Dim FldLst As List(Of String)
        Dim LN As String
        Dim BarPct As Integer
        Dim CurPct As Integer
        Dim PosPct As Double
        Dim PntY As Double
        Dim PntX As Double
        Dim PntZ As Double

        FilDlg = New OpenFileDialog()
        ' The four entries give FilterIndex 1 to 4 in this order, and that index later picks both
        ' the separator and whether X or Y comes first, so reordering the entries changes how
        ' files are parsed.
        FilDlg.Filter =
        "Ascii X,Y,Z File|*.asc;*.csv;*.txt|" &
        "Ascii X Y Z File|*.asc;*.csv;*.txt|" &
        "Ascii Y,X,Z File|*.asc;*.csv;*.txt|" &
        "Ascii Y X Z File|*.asc;*.csv;*.txt"
        '----------------------------------------------------------------
        FilDlg.Title = "Select Data File"
        If FilDlg.ShowDialog <> DialogResult.OK Then Exit Sub
        '----------------------------------------------------------------
        NrmVec = New Vector3d(0.0, 0.0, 1.0)
        FilNam = FilDlg.FileName
        '----------------------------------------------------------------
        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Reading: ", 100)
        CurDbs = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Using CurTrn As Teigha.DatabaseServices.Transaction = CurDbs.TransactionManager.StartTransaction()
            ' Points always go to model space, whatever space is current.
            SpcOid = CType(CurDbs.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace)
            BlkRec = CType(SpcOid.GetObject(OpenMode.ForWrite), BlockTableRecord)
            Using FilRdr As New StreamReader(FilNam, Encoding.Default)
                ' Peek returns -1 at the end of the stream, which ends the loop.
                Do While FilRdr.Peek() >= 0
                    LN = FilRdr.ReadLine
                    FldLst = New List(Of String)
                    Select Case FilDlg.FilterIndex
                        ' Comma formats split on every comma. "1.5,2,3" gives three fields, while
                        ' a line with an extra comma gives four and is passed over.
                        Case 1, 3 : FldLst.AddRange(LN.Split(CChar(",")))
                        Case 2, 4
                            ' Whitespace formats first turn tabs into spaces and collapse runs of
                            ' spaces to one. A tab followed by two spaces between numbers
                            ' therefore becomes a single separator before the split.
                            LN = LN.Replace(TabStr, " ")
                            Do While LN.Contains("  ")
                                LN = LN.Replace("  ", " ")
                            Loop
                            FldLst.AddRange(LN.Split(CChar(" ")))
                    End Select
                    ' Only lines with exactly three fields make a point. A blank line splits into
                    ' one field and adds nothing.
                    If FldLst.Count = 3 Then
                        Select Case FilDlg.FilterIndex
                            ' CDbl follows the current culture's decimal separator.
                            Case 1 : PntY = CDbl(FldLst(1)) : PntX = CDbl(FldLst(0))
                            Case 2 : PntY = CDbl(FldLst(1)) : PntX = CDbl(FldLst(0))
                            ' Filters 3 and 4 read the first field as Y, so the line "10,20,5"
                            ' becomes the point (20, 10, 5).
                            Case 3 : PntY = CDbl(FldLst(0)) : PntX = CDbl(FldLst(1))
                            Case 4 : PntY = CDbl(FldLst(0)) : PntX = CDbl(FldLst(1))
                        End Select
                        PntZ = CDbl(FldLst(2))
                        Using NewPnt As New DBPoint(New Point3d(PntX, PntY, PntZ))
                            ' SetDatabaseDefaults gives the point the drawing's current layer,
                            ' color and other defaults before it is appended.
                            NewPnt.SetDatabaseDefaults() : BlkRec.AppendEntity(NewPnt)
                            CurTrn.AddNewlyCreatedDBObject(NewPnt, True)
                        End Using
                    End If
                    ' At byte 5,000 of a 20,000-byte file PosPct is 25. BarPct keeps the last
                    ' bumped percent, so the bar is bumped at most once per line even when the
                    ' percent jumps by several.
                    PosPct = FilRdr.BaseStream.Position / FilRdr.BaseStream.Length * 100
                    CurPct = CInt(PosPct)
                    If CurPct > BarPct Then SupExtEditor.ProgressBump(SupExtEditor.ActEdt) : BarPct = CurPct
                Loop : FilRdr.Close()
            End Using
            ' All points from the file are committed together at the end.
            CurTrn.Commit()
        End Using
        ' ProgressStop runs after the transaction is closed, pairing with the ProgressInit made
        ' before it started.
        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
    End Sub
    ''' <summary>
    ''' Asks for a selection limited to the listed DXF types, a scale factor and an output file. It
    ''' then writes one SVG element, or one group, per selected entity. All geometry is read through
    ''' a transaction that is aborted at the end, so any scaling exists only while the file is being
    ''' written.
    ''' </summary>
    Public Sub SvgExport()
        Dim SclRes As PromptDoubleResult
        Dim SclOpt As PromptDoubleOptions
        Dim OvrPmt As Boolean
        Dim SelExt As Extents3d
        Dim OidLst As List(Of ObjectId)
        Dim BoxExt As Extents3d
        Dim ColStr As String
        Dim PntRad As Double
        Dim PlnPts As List(Of [Point3d])
        Dim VtxLst As List(Of Vertex3d)
        Dim PrvBlg As Double
        Dim PthStr As String
        Dim StkWid As Double
        Dim EntPts As List(Of [Point3d])
        Dim EntPnt As [Point3d]
        ' Only these DXF types can be picked. Each arrives as a class whose type name is either
        ' matched in the Select Case below or handled by Case Else.
        Dim TypVal As New TypedValue(DxfCode.Start, "ARC,CIRCLE,ELLIPSE,INSERT,LINE,LWPOLYLINE,MLINE,MTEXT,POINT,POLYLINE,SOLID,SPLINE,TEXT")
        Dim SelFlt As New SelectionFilter({TypVal})
        Dim BasPnt As [Point3d]
        Dim OidArr As ObjectId() : Dim OidIdx As Integer : Dim SelOid As ObjectId
        Dim SelEnt As Entity
        Dim CurEnt As Entity
        Dim PlnPnt As [Point3d]
        Dim BoxStr As String
        Dim SelRes As PromptSelectionResult
        Dim CurArc As Teigha.DatabaseServices.Arc
        Dim CrvStr As String
        Dim BlkPls As List(Of Polyline)
        Dim SubPts As List(Of [Point3d])
        Dim PlyStr As String
        Dim I As Integer
        Dim CurPnt As [Point3d]
        Dim CurCir As Teigha.DatabaseServices.Circle
        Dim CirStr As String
        Dim CurEll As Teigha.DatabaseServices.Ellipse
        Dim CurLin As Teigha.DatabaseServices.Line
        Dim LinStr As String
        Dim TxtPls As List(Of Polyline)
        Dim PntEnt As DBPoint
        Dim CurPln As Polyline
        Dim CurVtx As Vertex3d
        Dim ArcRad As Double
        Dim SplPts As List(Of [Point3d])

        '----------------------------------------------------------------
        SelRes = SupExtEditor.ActEdt.GetSelection(SelFlt)
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        '----------------------------------------------------------------
        SclOpt = New PromptDoubleOptions(vbCrLf & "DS> Scale Factor:")
        ' The last used factor, stored under ZalvaVio/ExpSvgFil/SclFac, is offered as the default,
        ' with 1.0 when nothing is stored.
        SclOpt.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", "ExpSvgFil", "SclFac", 1.0))
        SclRes = SupExtEditor.ActEdt.GetDouble(SclOpt)
        If SclRes.Status <> PromptStatus.OK Then Exit Sub
        '----------------------------------------------------------------
        OvrPmt = False
        '----------------------------------------------------------------
        Using SavDlg As SaveFileDialog = New SaveFileDialog()
            SavDlg.Filter = "Scalable Vector Graphics (*.svg)|*.svg"
            SavDlg.Title = "Specify Graphics File"
            ' Under a debugger the file name is preset and the overwrite prompt is switched off.
            If Debugger.IsAttached Then OvrPmt = False : SavDlg.OverwritePrompt = OvrPmt : SavDlg.FileName = "D:\Temp\Test.svg"
            If SavDlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' The factor is stored only after a file was chosen, so cancelling the save dialog
            ' keeps the previous default.
            GenRegistry.RegPutValue("ZalvaVio", "ExpSvgFil", "SclFac", SclRes.Value)
            ' Passing False for append makes the writer replace an existing file of that name.
            Using SvgWrt As StreamWriter = New StreamWriter(SavDlg.FileName, False, Encoding.Default)
                Using CurTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                    ' SelExt first collects the unscaled extents, and its min point becomes the base
                    ' point for scaling.
                    SelExt = New Extents3d() : OidArr = SelRes.Value.GetObjectIds()
                    For OidIdx = 0 To OidArr.Length - 1 : SelOid = OidArr(OidIdx)
                        ' The first entity's extents start the union, and each later entity's
                        ' extents are added to it.
                        SelEnt = CType(CurTrn.GetObject(SelOid, OpenMode.ForWrite, False), Entity)
                        If OidIdx = 0 Then SelExt = SelEnt.GeometricExtents Else SelExt.AddExtents(SelEnt.GeometricExtents)
                    Next
                    ' Scaling changes the entities in place. Extents are then recomputed from the
                    ' scaled objects, and all later output is measured against this SelExt.
                    If SclRes.Value <> 1.0 Then
                        ' Scaling about the unscaled minimum point keeps that corner fixed. With
                        ' minimum (100,50) and factor 2, a point at (110,50) moves to (120,50).
                        BasPnt = SelExt.MinPoint : SelExt = New Extents3d()
                        OidArr = SelRes.Value.GetObjectIds()
                        For OidIdx = 0 To OidArr.Length - 1 : SelOid = OidArr(OidIdx)
                            SelEnt = CType(CurTrn.GetObject(SelOid, OpenMode.ForWrite, True), Entity)
                            SelEnt.TransformBy(Teigha.Geometry.Matrix3d.Scaling(SclRes.Value, BasPnt))
                            If OidIdx = 0 Then SelExt = SelEnt.GeometricExtents Else SelExt.AddExtents(SelEnt.GeometricExtents)
                        Next
                    End If
                    ' The viewBox always starts at 0 0 and spans the width and height of BoxExt,
                    ' which ScaledBy derives from SelExt with factor 1.
                    BoxStr = "viewBox='" : BoxExt = SupExtExtents3d.ScaledBy(SelExt, 1)
                    BoxStr &= "0.000 "
                    BoxStr &= "0.000 "
                    BoxStr &= SupExtExtents3d.Width(BoxExt).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                    BoxStr &= SupExtExtents3d.Height(BoxExt).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "'"
                    OidLst = New List(Of ObjectId)
                    '=======================================================
                    OidArr = SelRes.Value.GetObjectIds()
                    For OidIdx = 0 To OidArr.Length - 1 : SelOid = OidArr(OidIdx)
                        OidLst.Add(SelOid)
                    Next
                    ' Reversing writes the last selected entity first. SVG paints later elements
                    ' over earlier ones, so the first selected entity ends up on top.
                    OidLst.Reverse()
                    ' Points become circles whose radius is half of PDSIZE times the scale factor.
                    ' For example, PDSIZE 2 and factor 3 give r 3.000.
                    PntRad = CDbl(Bricscad.ApplicationServices.Application.GetSystemVariable("PDSIZE") * 0.5 * SclRes.Value)
                    SvgWrt.WriteLine("<?xml version='1.0' encoding='UTF-8' ?>")
                    ' The header attributes are written with single quotes. The element lines
                    ' below are built with single quotes and turned into double quotes as each
                    ' line is written.
                    SvgWrt.WriteLine("<svg xmlns='http://www.w3.org/2000/svg' version='1.1' " & BoxStr & ">")
                    '=======================================================
                    SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing:", SelRes.Value.GetObjectIds.Length)
                    For Each CurOid In OidLst
                        CurEnt = CType(CurTrn.GetObject(CurOid, OpenMode.ForWrite, False), Entity)
                        ' The entity's true color becomes the stroke color, and the fill color for
                        ' solids.
                        ColStr = GenColor.ToHtmlRGB(SupExtEntity.TrueColor(CurEnt))
                        ' Dispatch uses the runtime class name, so TEXT arrives as DBText, POINT
                        ' as DBPoint, INSERT as BlockReference and LWPOLYLINE as Polyline.
                        Select Case CurEnt.GetType.Name
                            Case "Arc"
                                CurArc = CType(CurEnt, Teigha.DatabaseServices.Arc)
                                CrvStr = "<path d='"
                                ' Every coordinate goes through RelativeX/RelativeY against SelExt, so
                                ' all elements share the frame of the scaled extents. Radii are
                                ' written as they are.
                                CrvStr &= "M " & SupExtExtents3d.RelativeX(SelExt, CurArc.StartPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                CrvStr &= SupExtExtents3d.RelativeY(SelExt, CurArc.StartPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                CrvStr &= "A "
                                CrvStr &= CurArc.Radius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                CrvStr &= CurArc.Radius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                ' The large-arc flag is 1 only when the arc spans more than half a
                                ' turn; a 270° arc has TotalAngle about 4.712 > π and gets 1. The
                                ' sweep flag is always 0.
                                CrvStr &= "0 " & CStr(IIf(CurArc.TotalAngle > Math.PI, "1", "0")) & " 0" & " "
                                CrvStr &= SupExtExtents3d.RelativeX(SelExt, CurArc.EndPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                CrvStr &= SupExtExtents3d.RelativeY(SelExt, CurArc.EndPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                CrvStr &= "' stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & CrvStr.Replace("'", """"))
                            Case "BlockReference"
                                ' Each polyline returned for the block reference becomes its own
                                ' polygon or polyline element inside one group element.
                                BlkPls = SupExtBlockRef.ToPolylines(CType(CurEnt, BlockReference), True)
                                SvgWrt.WriteLine(StrDup(2, " ") & "<g id=""" & GenDateTime.DateTimeKey(Nothing) & """>")
                                For Each SubPln In BlkPls
                                    SubPts = SupExtEntity.Points(SubPln, -1)
                                    PlyStr = CStr(IIf(SupExtEntity.IsClosed(SubPln), "<polygon", "<polyline"))
                                    PlyStr &= " points='"
                                    For I = 0 To SubPts.Count - 1 : CurPnt = SubPts(I)
                                        ' I < SubPts.Count always holds inside the loop, so the
                                        ' test puts a space before every point but the first,
                                        ' giving "1.000 2.000 3.000 4.000".
                                        PlyStr &= CStr(IIf(I > 0 And I < SubPts.Count, " ", ""))
                                        PlyStr &= SupExtExtents3d.RelativeX(SelExt, CurPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                        PlyStr &= SupExtExtents3d.RelativeY(SelExt, CurPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                    Next
                                    PlyStr &= "' stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                    SvgWrt.WriteLine(StrDup(4, " ") & PlyStr.Replace("'", """"))
                                Next
                                SvgWrt.WriteLine(StrDup(2, " ") & "</g>")
                            Case "Circle"
                                CurCir = CType(CurEnt, Teigha.DatabaseServices.Circle)
                                CirStr = "<circle "
                                CirStr &= "cx='" & SupExtExtents3d.RelativeX(SelExt, CurCir.Center, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CirStr &= "cy='" & SupExtExtents3d.RelativeY(SelExt, CurCir.Center, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                ' When the factor differs from 1, the circle itself was scaled
                                ' above, so its radius is already in scaled units here.
                                CirStr &= "r='" & CurCir.Radius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CirStr &= "stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & CirStr.Replace("'", """"))
                            Case "Ellipse"
                                CurEll = CType(CurEnt, Teigha.DatabaseServices.Ellipse)
                                CrvStr = "<ellipse "
                                CrvStr &= "cx='" & SupExtExtents3d.RelativeX(SelExt, CurEll.Center, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CrvStr &= "cy='" & SupExtExtents3d.RelativeY(SelExt, CurEll.Center, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CrvStr &= "rx='" & CurEll.MajorRadius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CrvStr &= "ry='" & CurEll.MinorRadius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                ' The rotation is minus the major axis angle in degrees, taken
                                ' about the element's own centre. A major axis along +Y, where
                                ' atan2 gives 90°, produces rotate(-90.000 cx cy).
                                CrvStr &= "transform='rotate(" & (-Math.Atan2(CurEll.MajorAxis.Y, CurEll.MajorAxis.X) * 180 / Math.PI).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " " & SupExtExtents3d.RelativeX(SelExt, CurEll.Center, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " " & SupExtExtents3d.RelativeY(SelExt, CurEll.Center, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & ")' "
                                CrvStr &= "stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & CrvStr.Replace("'", """"))
                            Case "Line"
                                CurLin = CType(CurEnt, Teigha.DatabaseServices.Line)
                                LinStr = "<line "
                                LinStr &= "x1='" & SupExtExtents3d.RelativeX(SelExt, CurLin.StartPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                LinStr &= "y1='" & SupExtExtents3d.RelativeY(SelExt, CurLin.StartPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                LinStr &= "x2='" & SupExtExtents3d.RelativeX(SelExt, CurLin.EndPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                LinStr &= "y2='" & SupExtExtents3d.RelativeY(SelExt, CurLin.EndPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                LinStr &= "stroke='" & ColStr & "' stroke-width='1' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & LinStr.Replace("'", """"))
                            Case "DBText", "MText"
                                ' DBText is first converted to MText, so both kinds go through the
                                ' same MText-to-polylines path. Each returned polyline is written
                                ' as its own element within one group.
                                If TypeOf CurEnt Is MText Then TxtPls = SupExtText.ToPolylines(CType(CurEnt, MText)) Else TxtPls = SupExtText.ToPolylines(SupExtText.ToMtext(CType(CurEnt, DBText)))
                                SvgWrt.WriteLine(StrDup(2, " ") & "<g id=""" & GenDateTime.DateTimeKey(Nothing) & """>")
                                For Each SubPln In TxtPls
                                    SubPts = SupExtCurve.Points(SubPln)
                                    PlyStr = CStr(IIf(SupExtEntity.IsClosed(SubPln), "<polygon", "<polyline"))
                                    PlyStr &= " points='"
                                    For I = 0 To SubPts.Count - 1 : CurPnt = SubPts(I)
                                        PlyStr &= CStr(IIf(I > 0 And I < SubPts.Count, " ", ""))
                                        PlyStr &= SupExtExtents3d.RelativeX(SelExt, CurPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                        PlyStr &= SupExtExtents3d.RelativeY(SelExt, CurPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                    Next
                                    PlyStr &= "' stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                    SvgWrt.WriteLine(StrDup(4, " ") & PlyStr.Replace("'", """"))
                                Next
                                SvgWrt.WriteLine(StrDup(2, " ") & "</g>")
                            Case "DBPoint"
                                PntEnt = CType(CurEnt, DBPoint)
                                CirStr = "<circle "
                                CirStr &= "cx='" & SupExtExtents3d.RelativeX(SelExt, PntEnt.Position, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CirStr &= "cy='" & SupExtExtents3d.RelativeY(SelExt, PntEnt.Position, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CirStr &= "r='" & PntRad.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                                CirStr &= "stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & CirStr.Replace("'", """"))
                            Case "Polyline"
                                CurPln = CType(CurEnt, Polyline)
                                ' GetData returns the vertices with their bulges. A polyline with
                                ' no bulge at all skips the path branch and is written as a point
                                ' list further down.
                                VtxLst = GenFigures.GetData(CurEnt)
                                If Vertex3dList.HasBulges(VtxLst) Then
                                    ' For a closed polyline, repeating the first vertex makes the
                                    ' loop emit the segment back to the start, and Z is added.
                                    If CurPln.Closed Then VtxLst.Add(VtxLst(0))
                                    ' The path opens with a move to the first vertex, and every
                                    ' later vertex adds one L or A segment that ends at that
                                    ' vertex.
                                    PrvBlg = VtxLst(0).Bulge : PthStr = "<path d='"
                                    ' Stroke width is a tenth of the scaled constant width but
                                    ' never below 1. Width 20 at factor 1 gives 2.0, and width 0
                                    ' gives 1.0.
                                    StkWid = Math.Max(CurPln.ConstantWidth * SclRes.Value * 0.1, 1)
                                    PthStr &= "M " & SupExtExtents3d.RelativeX(SelExt, VtxLst(0).Point, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                    PthStr &= SupExtExtents3d.RelativeY(SelExt, VtxLst(0).Point, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                    For I = 1 To VtxLst.Count - 1 : CurVtx = VtxLst(I)
                                        ' A bulge belongs to the segment leaving its vertex, so PrvBlg
                                        ' holds the previous vertex's bulge; 0 means a straight
                                        ' segment.
                                        If PrvBlg = 0 Then
                                            PthStr &= "L "
                                            PthStr &= SupExtExtents3d.RelativeX(SelExt, CurVtx.Point, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                            PthStr &= SupExtExtents3d.RelativeY(SelExt, CurVtx.Point, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                        Else
                                            ' The radius comes from chord / 2 /
                                            ' sin(2·atan|bulge|). Bulge 1 over a chord of 10 gives
                                            ' sin(π/2) = 1 and radius 5. Bulge 0.5 gives
                                            ' sin(0.9273) = 0.8 and radius 6.25.
                                            ArcRad = Math.Abs(SupExtPoint3d.DistanceTo(VtxLst(I - 1).Point, VtxLst(I).Point, False) / 2 / Math.Sin(Math.Atan(Math.Abs(PrvBlg)) * 2))
                                            PthStr &= "A " & ArcRad.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " " & ArcRad.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                            ' A bulge magnitude above 1 means more than 180°, so
                                            ' the large-arc flag is 1. A positive bulge gives
                                            ' sweep 0 and a negative one gives sweep 1.
                                            PthStr &= "0 " & CStr(IIf(Math.Abs(PrvBlg) > 1, "1 ", "0 ")) & CStr(IIf(PrvBlg > 0, "0 ", "1 "))
                                            PthStr &= SupExtExtents3d.RelativeX(SelExt, CurVtx.Point, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                            PthStr &= SupExtExtents3d.RelativeY(SelExt, CurVtx.Point, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                        End If
                                        ' Segments are separated by a space, but none follows the
                                        ' last one, so the closing " Z" is appended directly.
                                        PthStr &= CStr(IIf(I < VtxLst.Count - 1, " ", ""))
                                        PrvBlg = CurVtx.Bulge
                                    Next
                                    PthStr &= CStr(IIf(CurPln.Closed, " Z", ""))
                                    PthStr &= "' stroke='" & ColStr & "' stroke-width='" & StkWid.ToString("F1", Globalization.CultureInfo.InvariantCulture) & "' fill='none' />"
                                    SvgWrt.WriteLine(StrDup(2, " ") & PthStr.Replace("'", """"))
                                    ' This jump skips the point-list output below and goes
                                    ' straight to the progress bump.
                                    GoTo NI00
                                End If
                                ' Polylines without bulges are written from their points with
                                ' stroke width 1. ConstantWidth is used only in the path branch
                                ' above.
                                PlnPts = SupExtEntity.Points(CurEnt, 0)
                                PlyStr = CStr(IIf(SupExtEntity.IsClosed(CurEnt), "<polygon", "<polyline"))
                                PlyStr &= " points='"
                                For I = 0 To PlnPts.Count - 1 : PlnPnt = PlnPts(I)
                                    PlyStr &= CStr(IIf(I > 0 And I < PlnPts.Count, " ", ""))
                                    PlyStr &= SupExtExtents3d.RelativeX(SelExt, PlnPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                    PlyStr &= SupExtExtents3d.RelativeY(SelExt, PlnPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                Next
                                PlyStr &= "' stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & PlyStr.Replace("'", """"))
                            Case "Solid"
                                EntPts = SupExtEntity.Points(CurEnt, 0)
                                PlyStr = "<polygon points='"
                                For I = 0 To EntPts.Count - 1 : EntPnt = EntPts(I)
                                    PlyStr &= CStr(IIf(I > 0 And I < EntPts.Count, " ", ""))
                                    PlyStr &= SupExtExtents3d.RelativeX(SelExt, EntPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                    PlyStr &= SupExtExtents3d.RelativeY(SelExt, EntPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                Next
                                ' Solids are always written as polygons filled with the entity
                                ' color.
                                PlyStr &= "' stroke='" & ColStr & "' stroke-width='1' fill='" & ColStr & "' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & PlyStr.Replace("'", """"))
                            Case "Spline"
                                SplPts = SupExtEntity.Points(CType(CurEnt, Spline), SclRes.Value)
                                PlyStr = CStr(IIf(SupExtEntity.IsClosed(CurEnt), "<polygon", "<polyline"))
                                PlyStr &= " points='"
                                For I = 0 To SplPts.Count - 1 : CurPnt = SplPts(I)
                                    PlyStr &= CStr(IIf(I > 0 And I < SplPts.Count, " ", ""))
                                    PlyStr &= SupExtExtents3d.RelativeX(SelExt, CurPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                    PlyStr &= SupExtExtents3d.RelativeY(SelExt, CurPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                Next
                                PlyStr &= "' stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & PlyStr.Replace("'", """"))
                            ' Any other selected type, such as MLINE or a heavy POLYLINE, is
                            ' written from SupExtEntity.Points with argument 0 as a polygon or
                            ' polyline.
                            Case Else
                                EntPts = SupExtEntity.Points(CurEnt, 0)
                                PlyStr = CStr(IIf(SupExtEntity.IsClosed(CurEnt), "<polygon", "<polyline"))
                                PlyStr &= " points='"
                                For I = 0 To EntPts.Count - 1 : EntPnt = EntPts(I)
                                    PlyStr &= CStr(IIf(I > 0 And I < EntPts.Count, " ", ""))
                                    PlyStr &= SupExtExtents3d.RelativeX(SelExt, EntPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                                    PlyStr &= SupExtExtents3d.RelativeY(SelExt, EntPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                                Next
                                PlyStr &= "' stroke='" & ColStr & "' stroke-width='1' fill='none' />"
                                SvgWrt.WriteLine(StrDup(2, " ") & PlyStr.Replace("'", """"))
                        End Select
NI00:                   SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                    Next
                    SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                    ' Aborting rolls back the in-place scaling, so the drawing keeps its original
                    ' geometry and only the SVG file reflects the factor.
                    CurTrn.Abort()
                End Using
                ' The closing tag is written after the transaction is gone, and Close flushes it
                ' before the writer's Using block ends.
                SvgWrt.WriteLine("</svg>") : SvgWrt.Close()
            End Using
        End Using
    End Sub

End Module
