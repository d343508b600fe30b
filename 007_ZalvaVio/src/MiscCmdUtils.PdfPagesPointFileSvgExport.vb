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
    ''' Places pages of one PDF as underlays at scale 1. Pages are stacked downward from the picked
    ''' point and wrap into a new column after the given number of rows. All additions share one
    ''' transaction.
    ''' </summary>
    Public Sub PdfPages()
        '================================================================
        Dim B1, B2 As String
        Dim oPs1 As PromptPointOptions
        Dim oPs2 As PromptStringOptions
        Dim oPs3 As PromptIntegerOptions
        Dim U5 As Int32
        Dim U6 As Int32
        Dim ET As Extents3d
        Dim FD As Point3d
        Dim CG As Teigha.DatabaseServices.Database
        Dim BM As BlockTable
        Dim BT As BlockTableRecord
        Dim DV As DBDictionary
        Dim DQ As String
        Dim F9 As ObjectId
        Dim BX As DBDictionary
        Dim N9 As Int32
        Dim DP As Double
        Dim DF As Extents3d
        Dim B4 As List(Of String)
        Dim P1 As PromptPointResult
        Dim P2 As PromptResult
        Dim P3 As PromptIntegerResult

        Using FA As New OpenFileDialog()
            FA.Filter = "Portable Document Files (*.pdf)|*.pdf"
            FA.Title = "Select File"
            '----------------------------------------------------------------
            If FA.ShowDialog() <> DialogResult.OK Then GoTo X99
            B1 = FA.FileName
            '----------------------------------------------------------------
            oPs1 = New PromptPointOptions(vbCrLf & "DS> Starting Point (LowerLeft):")
            P1 = SupExtEditor.ActEdt.GetPoint(oPs1)
            If P1.Status <> PromptStatus.OK Then GoTo X99
            '----------------------------------------------------------------
            oPs2 = New PromptStringOptions(vbCrLf & "DS> Page Range (Enter for All):")
            P2 = SupExtEditor.ActEdt.GetString(oPs2)
            If P2.Status <> PromptStatus.OK Then GoTo X99
            B2 = P2.StringResult
            '----------------------------------------------------------------
            oPs3 = New PromptIntegerOptions(vbCrLf & "DS> Maximum Number of Rows:")
            oPs3.DefaultValue = 999
            P3 = SupExtEditor.ActEdt.GetInteger(oPs3)
            If P3.Status <> PromptStatus.OK Then GoTo X99
            '----------------------------------------------------------------
            '                @#@#@#@#@#@#@#@#@#@#@#@#
            '----------------------------------------------------------------
            U5 = 1
            ' Without a dash the range is 1 to 999, so input such as "5" also means all pages.
            ' Placement stops at the first page that fails to load or measures 0.25 or less, which
            ' is how "all" ends.
            U6 = 999
            If B2.Contains("-") Then
                B4 = New List(Of String)(B2.Split(New Char() {"-"c}))
                U5 = GenStrings.ToInteger(B4(0))
                U6 = GenStrings.ToInteger(B4(1))
            End If
            ET = New Extents3d()
            FD = P1.Value
            CG = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using U7 As Teigha.DatabaseServices.Transaction = CG.TransactionManager.StartTransaction()

                BM = CType(CG.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                BT = ActSpc()
                DV = CType(CG.NamedObjectsDictionaryId.GetObject(OpenMode.ForWrite), DBDictionary)
                DQ = UnderlayDefinition.GetDictionaryKey(GetType(PdfDefinition))
                ' PDF definitions are kept in a named-objects dictionary under the class's key. It
                ' is created on first use so that GetAt below always finds it.
                If Not DV.Contains(DQ) Then
                    Using BL As New DBDictionary()
                        DV.SetAt(DQ, BL)
                        U7.AddNewlyCreatedDBObject(BL, True)
                    End Using
                End If
                F9 = ObjectId.Null
                BX = CType(DV.GetAt(DQ).GetObject(OpenMode.ForWrite), DBDictionary)
                N9 = 0
                DP = 0
                For MD As Int32 = U5 To U6
                    Using BA As New PdfDefinition()
                        BA.SourceFileName = B1 : BA.ItemName = MD.ToString
                        If BA.Loaded Then
                            ' The entry name is the file name, an underscore and the page number,
                            ' e.g. "plan_3" for page 3 of plan.pdf.
                            DQ = System.IO.Path.GetFileNameWithoutExtension(B1) & "_" & BA.ItemName
                            F9 = BX.SetAt(DQ, BA) : U7.AddNewlyCreatedDBObject(BA, True)
                            ' An entry the dictionary rejects skips drawing this page, but the row
                            ' counter below still counts it.
                            If Not F9.IsValid Then GoTo NI00
                            DF = New Extents3d()
                            Using BB As New PdfReference()
                                BB.DefinitionId = F9 : BB.Position = FD
                                ' Extents are read before the reference is appended, at scale 1
                                ' and no rotation, and serve as the page size.
                                BB.ScaleFactors = New Scale3d(1, 1, 1) : BB.Rotation = 0 : DF = BB.GeometricExtents
                                ' Only pages wider and taller than 0.25 drawing units are drawn. A
                                ' thinner page ends the loop through the Exit For below.
                                If SupExtExtents3d.Width(DF) > 0.25 AndAlso SupExtExtents3d.Height(DF) > 0.25 Then
                                    BT.AppendEntity(BB) : U7.AddNewlyCreatedDBObject(BB, True)
                                End If
                            End Using
                            If SupExtExtents3d.Width(DF) > 0.25 AndAlso SupExtExtents3d.Height(DF) > 0.25 Then
                                ' The position is the lower-left corner, so the next page sits
                                ' below with a gap of 1. Starting from Y 0 with a page 11 high,
                                ' the next page starts at Y -12 and its top is at -1.
                                FD = New Point3d(FD.X, FD.Y - SupExtExtents3d.Height(DF) - 1, 0)
                                ' DP is the widest page so far and is never reset, so each column
                                ' step uses the widest page of all earlier columns. ET collects
                                ' the extents used for the final zoom.
                                DP = Math.Max(DP, SupExtExtents3d.Width(DF)) : ET.AddExtents(DF)
                                GoTo NI01
                            End If
                        End If
                        ' Reached only when the page did not load or was too small.
                        Exit For
NI00:
                    End Using
NI01:               N9 += 1 : If N9 = P3.Value Then N9 = 0 : FD = New Point3d(FD.X + DP + 1, P1.Value.Y, 0)
                Next
                U7.Commit()
            End Using
            ' ET gains extents only from placed pages; the zoom runs only when IsValid accepts it.
            If SupExtExtents3d.IsValid(ET) Then SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, ET.MinPoint, ET.MaxPoint, 0.0F)
        End Using
X99:
    End Sub
    ''' <summary>
    ''' Adds one DBPoint to model space for each line of the chosen file that splits into exactly
    ''' three fields.
    ''' </summary>
    Public Sub PointFile()
        Dim DH As OpenFileDialog
        Dim AB As String
        Dim CA As Database
        Const AA As String = vbTab
        Dim DU As ObjectId
        Dim BT As BlockTableRecord
        Dim MB As Vector3d
        Dim AH As List(Of String)
        Dim LN As String
        Dim BA As Integer
        Dim DM As Integer
        Dim DL As Double
        Dim K As Double
        Dim H As Double
        Dim EG As Double

        DH = New OpenFileDialog()
        ' The chosen filter's index, not the file extension, sets how lines are read. Filters 1
        ' and 3 split at commas, 2 and 4 split at blanks, and 3 and 4 take the first field as Y.
        DH.Filter =
        "Ascii X,Y,Z File|*.asc;*.csv;*.txt|" &
        "Ascii X Y Z File|*.asc;*.csv;*.txt|" &
        "Ascii Y,X,Z File|*.asc;*.csv;*.txt|" &
        "Ascii Y X Z File|*.asc;*.csv;*.txt"
        '----------------------------------------------------------------
        DH.Title = "Select Data File"
        If DH.ShowDialog <> DialogResult.OK Then Exit Sub
        '----------------------------------------------------------------
        MB = New Vector3d(0.0, 0.0, 1.0)
        AB = DH.FileName
        '----------------------------------------------------------------
        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Reading: ", 100)
        CA = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Using AD As Teigha.DatabaseServices.Transaction = CA.TransactionManager.StartTransaction()
            DU = CType(CA.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace)
            BT = CType(DU.GetObject(OpenMode.ForWrite), BlockTableRecord)
            Using DH1 As New StreamReader(AB, Encoding.Default)
                Do While DH1.Peek() >= 0
                    LN = DH1.ReadLine
                    AH = New List(Of String)
                    Select Case DH.FilterIndex
                        Case 1, 3 : AH.AddRange(LN.Split(CChar(",")))
                        Case 2, 4
                            ' Tabs become spaces and runs of spaces collapse to one, so each value
                            ' is one field. A leading or trailing blank still yields an empty
                            ' field, so such a line has more than three fields and is skipped.
                            LN = LN.Replace(AA, " ")
                            Do While LN.Contains("  ")
                                LN = LN.Replace("  ", " ")
                            Loop
                            AH.AddRange(LN.Split(CChar(" ")))
                    End Select
                    ' Lines with any other field count, such as blank lines, are skipped. A
                    ' three-field line that is not numeric makes CDbl throw; the transaction is
                    ' then disposed uncommitted and no point from the file is kept.
                    If AH.Count = 3 Then
                        Select Case DH.FilterIndex
                            ' H is X and K is Y, as the Point3d below shows. CDbl follows the
                            ' current culture's decimal separator.
                            Case 1 : K = CDbl(AH(1)) : H = CDbl(AH(0))
                            Case 2 : K = CDbl(AH(1)) : H = CDbl(AH(0))
                            Case 3 : K = CDbl(AH(0)) : H = CDbl(AH(1))
                            Case 4 : K = CDbl(AH(0)) : H = CDbl(AH(1))
                        End Select
                        EG = CDbl(AH(2))
                        Using U As New DBPoint(New Point3d(H, K, EG))
                            U.SetDatabaseDefaults() : BT.AppendEntity(U)
                            AD.AddNewlyCreatedDBObject(U, True)
                        End Using
                    End If
                    ' Position advances by whole reader buffers, so the bar moves in steps. An
                    ' empty file never enters the loop, so Length 0 is never a divisor.
                    DL = DH1.BaseStream.Position / DH1.BaseStream.Length * 100
                    DM = CInt(DL)
                    ' The bar was set up with 100 ticks and is bumped only when the whole
                    ' percentage rises, at most once per line.
                    If DM > BA Then SupExtEditor.ProgressBump(SupExtEditor.ActEdt) : BA = DM
                Loop : DH1.Close()
            End Using
            AD.Commit()
        End Using
        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
    End Sub
    ''' <summary>
    ''' Writes the selected objects to an SVG file, optionally scaled about their lower-left corner.
    ''' The scaling happens inside a transaction that is aborted, so the drawing itself is left
    ''' unchanged.
    ''' </summary>
    Public Sub SvgExport()
        Dim ES As PromptDoubleResult
        Dim EJ As PromptDoubleOptions
        Dim EE As Boolean
        Dim BI As Extents3d
        Dim C5 As List(Of ObjectId)
        Dim EU As Extents3d
        Dim C1 As String
        Dim C9 As Double
        Dim GC As List(Of [Point3d])
        Dim FW As List(Of Vertex3d)
        Dim DW As Double
        Dim FJ As String
        Dim ET As Double
        Dim BF As List(Of [Point3d])
        Dim BC As [Point3d]
        ' These are DXF type names, while the Select below switches on .NET class names. As a
        ' result, MLINE and 2D/3D POLYLINE objects end in Case Else.
        Dim FL As New TypedValue(0, "ARC,CIRCLE,ELLIPSE,INSERT,LINE,LWPOLYLINE,MLINE,MTEXT,POINT,POLYLINE,SOLID,SPLINE,TEXT")
        Dim FM As New SelectionFilter({FL})
        Dim BW As [Point3d]
        Dim BS As ObjectId() : Dim BG As Integer : Dim BP As ObjectId
        Dim B1 As Entity
        Dim D5 As Entity
        Dim FX As [Point3d]
        Dim AO As String
        Dim KJ As PromptSelectionResult
        Dim AC As Teigha.DatabaseServices.Arc
        Dim JD As String
        Dim MD As List(Of Polyline)
        Dim DQ As List(Of [Point3d])
        Dim FA As String
        Dim I As Integer
        Dim EP As [Point3d]
        Dim BN As Teigha.DatabaseServices.Circle
        Dim BB As String
        Dim BH As Teigha.DatabaseServices.Ellipse
        Dim BV As Teigha.DatabaseServices.Line
        Dim HJ As String
        Dim CD As List(Of Polyline)
        Dim BL As DBPoint
        Dim BE As Polyline
        Dim BA As Vertex3d
        Dim K As Double
        Dim EO As List(Of [Point3d])

        '----------------------------------------------------------------
        KJ = SupExtEditor.ActEdt.GetSelection(FM)
        If KJ.Status <> PromptStatus.OK Then Exit Sub
        '----------------------------------------------------------------
        EJ = New PromptDoubleOptions(vbCrLf & "DS> Scale Factor:")
        ' The last used scale is offered as the default; it is stored only after a file name is
        ' chosen.
        EJ.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", "ExpSvgFil", "SclFac", 1.0))
        ES = SupExtEditor.ActEdt.GetDouble(EJ)
        If ES.Status <> PromptStatus.OK Then Exit Sub
        '----------------------------------------------------------------
        EE = False
        '----------------------------------------------------------------
        Using B3 As SaveFileDialog = New SaveFileDialog()
            B3.Filter = "Scalable Vector Graphics (*.svg)|*.svg"
            B3.Title = "Specify Graphics File"
            If Debugger.IsAttached Then EE = False : B3.OverwritePrompt = EE : B3.FileName = "D:\Temp\Test.svg"
            If B3.ShowDialog() <> DialogResult.OK Then Exit Sub
            GenRegistry.RegPutValue("ZalvaVio", "ExpSvgFil", "SclFac", ES.Value)
            Using EQ As StreamWriter = New StreamWriter(B3.FileName, False, Encoding.Default)
                Using JG As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                    ' BI first collects the unscaled extents, and its min point becomes the base
                    ' point for scaling.
                    BI = New Extents3d() : BS = KJ.Value.GetObjectIds()
                    For BG = 0 To BS.Length - 1 : BP = BS(BG)
                        B1 = CType(JG.GetObject(BP, OpenMode.ForWrite, False), Entity)
                        BI.AddExtents(B1.GeometricExtents)
                    Next
                    ' Scaling changes the entities in place. Extents are then recomputed from the
                    ' scaled objects, and all later output is measured against this BI.
                    If ES.Value <> 1.0 Then
                        BW = BI.MinPoint : BI = New Extents3d()
                        BS = KJ.Value.GetObjectIds()
                        For BG = 0 To BS.Length - 1 : BP = BS(BG)
                            B1 = CType(JG.GetObject(BP, OpenMode.ForWrite, True), Entity)
                            B1.TransformBy(Teigha.Geometry.Matrix3d.Scaling(ES.Value, BW))
                            BI.AddExtents(B1.GeometricExtents)
                        Next
                    End If
                    AO = "viewbox='" : EU = SupExtExtents3d.ScaledBy(BI, 1)
                    AO &= EU.MinPoint.X.ToString("F3") & " "
                    AO &= EU.MinPoint.Y.ToString("F3") & " "
                    AO &= EU.MaxPoint.X.ToString("F3") & " "
                    AO &= EU.MaxPoint.Y.ToString("F3") & "'"
                    C5 = New List(Of ObjectId)
                    '=======================================================
                    BS = KJ.Value.GetObjectIds()
                    For BG = 0 To BS.Length - 1 : BP = BS(BG)
                        C5.Add(BP)
                    Next
                    ' Objects are written in reverse selection order; in SVG a later element
                    ' paints over an earlier one.
                    C5.Reverse()
                    ' Point markers are circles of radius PDSIZE/2 times the scale, so PDSIZE 2 at
                    ' scale 10 gives r 10. PDSIZE 0 gives radius 0.
                    C9 = CDbl(Bricscad.ApplicationServices.Application.GetSystemVariable("PDSIZE") * 0.5 * ES.Value)
                    EQ.WriteLine("<?xml version='1.0' encoding='UTF-8' ?>")
                    EQ.WriteLine("<svg xmlns='http://www.w3.org/2000/svg' version='1.1' " & AO & ">")
                    '=======================================================
                    SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing:", KJ.Value.GetObjectIds.Length)
                    For Each MP In C5
                        D5 = CType(JG.GetObject(MP, OpenMode.ForWrite, False), Entity)
                        C1 = GenColor.ToHtmlRGB(SupExtEntity.TrueColor(D5))
                        ' Cases match runtime class names, so LWPOLYLINE arrives as "Polyline",
                        ' TEXT as "DBText" and INSERT as "BlockReference".
                        Select Case D5.GetType.Name
                            Case "Arc"
                                AC = CType(D5, Teigha.DatabaseServices.Arc)
                                JD = "<path d='"
                                ' Every coordinate goes through RelativeX/RelativeY against BI, so
                                ' all elements share the frame of the scaled extents. Radii are
                                ' written as they are.
                                JD &= "M " & SupExtExtents3d.RelativeX(BI, AC.StartPoint, False).ToString("F3") & " "
                                JD &= SupExtExtents3d.RelativeY(BI, AC.StartPoint, True).ToString("F3") & " "
                                JD &= "A "
                                JD &= AC.Radius.ToString("F3") & " "
                                JD &= AC.Radius.ToString("F3") & " "
                                JD &= "0 0 0" & " "
                                JD &= SupExtExtents3d.RelativeX(BI, AC.EndPoint, False).ToString("F3") & " "
                                JD &= SupExtExtents3d.RelativeY(BI, AC.EndPoint, True).ToString("F3")
                                JD &= "' stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                EQ.WriteLine(StrDup(2, " ") & JD.Replace("'", """"))
                            Case "BlockReference"
                                MD = SupExtBlockRef.ToPolylines(CType(D5, BlockReference), True)
                                EQ.WriteLine(StrDup(2, " ") & "<g id=""" & GenDateTime.DateTimeKey(Nothing) & """>")
                                For Each HA In MD
                                    DQ = SupExtEntity.Points(HA, -1)
                                    FA = CStr(IIf(SupExtEntity.IsClosed(HA), "<polygon", "<polyline"))
                                    FA &= " points='"
                                    For I = 0 To DQ.Count - 1 : EP = DQ(I)
                                        FA &= CStr(IIf(I > 0 And I < DQ.Count, " ", ""))
                                        FA &= SupExtExtents3d.RelativeX(BI, EP, False).ToString("F3") & " "
                                        FA &= SupExtExtents3d.RelativeY(BI, EP, True).ToString("F3")
                                    Next
                                    FA &= "' stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                    EQ.WriteLine(StrDup(4, " ") & FA.Replace("'", """"))
                                Next
                                EQ.WriteLine(StrDup(2, " ") & "</g>")
                            Case "Circle"
                                BN = CType(D5, Teigha.DatabaseServices.Circle)
                                BB = "<circle "
                                BB &= "cx='" & SupExtExtents3d.RelativeX(BI, BN.Center, False).ToString("F3") & "' "
                                BB &= "cy='" & SupExtExtents3d.RelativeY(BI, BN.Center, True).ToString("F3") & "' "
                                BB &= "r='" & BN.Radius.ToString("F3") & "' "
                                BB &= "stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                EQ.WriteLine(StrDup(2, " ") & BB.Replace("'", """"))
                            Case "Ellipse"
                                BH = CType(D5, Teigha.DatabaseServices.Ellipse)
                                JD = "<ellipse "
                                JD &= "cx='" & SupExtExtents3d.RelativeX(BI, BH.Center, False).ToString("F3") & "' "
                                JD &= "cy='" & SupExtExtents3d.RelativeY(BI, BH.Center, True).ToString("F3") & "' "
                                JD &= "rx='" & BH.MinorRadius.ToString("F3") & "' "
                                JD &= "ry='" & BH.MajorRadius.ToString("F3") & "' "
                                JD &= "stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                EQ.WriteLine(StrDup(2, " ") & JD.Replace("'", """"))
                            Case "Line"
                                BV = CType(D5, Teigha.DatabaseServices.Line)
                                HJ = "<line "
                                HJ &= "x1='" & SupExtExtents3d.RelativeX(BI, BV.StartPoint, False).ToString("F3") & "' "
                                HJ &= "y1='" & SupExtExtents3d.RelativeY(BI, BV.StartPoint, True).ToString("F3") & "' "
                                HJ &= "x2='" & SupExtExtents3d.RelativeX(BI, BV.EndPoint, False).ToString("F3") & "' "
                                HJ &= "y2='" & SupExtExtents3d.RelativeY(BI, BV.EndPoint, True).ToString("F3") & "' "
                                HJ &= "stroke='" & C1 & "' stroke-width='1' />"
                                EQ.WriteLine(StrDup(2, " ") & HJ.Replace("'", """"))
                            Case "DBText", "MText"
                                ' DBText is converted to MText first so that both kinds of text
                                ' take the same polyline path.
                                If TypeOf D5 Is MText Then CD = SupExtText.ToPolylines(CType(D5, MText)) Else CD = SupExtText.ToPolylines(SupExtText.ToMtext(CType(D5, DBText)))
                                EQ.WriteLine(StrDup(2, " ") & "<g id=""" & GenDateTime.DateTimeKey(Nothing) & """>")
                                For Each HA In CD
                                    DQ = SupExtCurve.Points(HA)
                                    FA = CStr(IIf(SupExtEntity.IsClosed(D5), "<polygon", "<polyline"))
                                    FA &= " points='"
                                    For I = 0 To DQ.Count - 1 : EP = DQ(I)
                                        FA &= CStr(IIf(I > 0 And I < DQ.Count, " ", ""))
                                        FA &= SupExtExtents3d.RelativeX(BI, EP, False).ToString("F3") & " "
                                        FA &= SupExtExtents3d.RelativeY(BI, EP, True).ToString("F3")
                                    Next
                                    FA &= "' stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                    EQ.WriteLine(StrDup(4, " ") & FA.Replace("'", """"))
                                Next
                                EQ.WriteLine(StrDup(2, " ") & "</g>")
                            Case "DBPoint"
                                BL = CType(D5, DBPoint)
                                BB = "<circle "
                                BB &= "cx='" & SupExtExtents3d.RelativeX(BI, BL.Position, False).ToString("F3") & "' "
                                BB &= "cy='" & SupExtExtents3d.RelativeY(BI, BL.Position, True).ToString("F3") & "' "
                                BB &= "r='" & C9.ToString("F3") & "' "
                                BB &= "stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                EQ.WriteLine(StrDup(2, " ") & BB.Replace("'", """"))
                            Case "Polyline"
                                BE = CType(D5, Polyline)
                                FW = GenFigures.GetData(D5)
                                If Vertex3dList.HasBulges(FW) Then
                                    ' Repeating the first vertex makes the loop emit a segment
                                    ' back to the start; Z is added only for closed polylines.
                                    FW.Add(FW(0))
                                    DW = 0 : FJ = "<path d='"
                                    ' Stroke width is a tenth of the scaled constant width, with a
                                    ' minimum of 1. Width 50 at scale 1 gives 5, and width 0 gives
                                    ' 1.
                                    ET = Math.Max(BE.ConstantWidth * ES.Value * 0.1, 1)
                                    FJ &= "M " & SupExtExtents3d.RelativeX(BI, FW(0).Point, False).ToString("F3") & " "
                                    FJ &= SupExtExtents3d.RelativeY(BI, FW(0).Point, True).ToString("F3") & " "
                                    For I = 1 To FW.Count - 1 : BA = FW(I)
                                        ' A bulge belongs to the segment leaving its vertex, so DW
                                        ' holds the previous vertex's bulge; 0 means a straight
                                        ' segment.
                                        If DW = 0 Then
                                            FJ &= "L "
                                            FJ &= SupExtExtents3d.RelativeX(BI, BA.Point, False).ToString("F3") & " "
                                            FJ &= SupExtExtents3d.RelativeY(BI, BA.Point, True).ToString("F3")
                                        Else
                                            ' With bulge b = tan(θ/4) for included angle θ,
                                            ' atan(|b|)·2 is θ/2 and r = (chord/2)/sin(θ/2). Bulge
                                            ' 1 on a chord of 10 gives r 5, a half circle.
                                            K = Math.Abs(SupExtPoint3d.DistanceTo(FW(I - 1).Point, FW(I).Point, False) / 2 / Math.Sin(Math.Atan(Math.Abs(DW)) * 2))
                                            FJ &= "A " & K.ToString("F3") & " " & K.ToString("F3") & " "
                                            FJ &= "0 0 " & CStr(IIf(BA.Bulge > 0, "0 ", "1 "))
                                            FJ &= SupExtExtents3d.RelativeX(BI, BA.Point, False).ToString("F3") & " "
                                            FJ &= SupExtExtents3d.RelativeY(BI, BA.Point, True).ToString("F3")
                                        End If
                                        FJ &= CStr(IIf(I < FW.Count - 1, " ", ""))
                                        DW = BA.Bulge
                                    Next
                                    FJ &= CStr(IIf(BE.Closed, " Z", ""))
                                    FJ &= "' stroke='" & C1 & "' stroke-width='" & ET.ToString("F1") & "' fill='none' />"
                                    EQ.WriteLine(StrDup(2, " ") & FJ.Replace("'", """"))
                                    ' Bulged polylines skip the plain point-list output below.
                                    GoTo NI00
                                End If
                                GC = SupExtEntity.Points(D5, 0)
                                FA = CStr(IIf(SupExtEntity.IsClosed(D5), "<polygon", "<polyline"))
                                FA &= " points='"
                                For I = 0 To GC.Count - 1 : FX = GC(I)
                                    FA &= CStr(IIf(I > 0 And I < GC.Count, " ", ""))
                                    FA &= SupExtExtents3d.RelativeX(BI, FX, False).ToString("F3") & " "
                                    FA &= SupExtExtents3d.RelativeY(BI, FX, True).ToString("F3")
                                Next
                                FA &= "' stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                EQ.WriteLine(StrDup(2, " ") & FA.Replace("'", """"))
                            Case "Solid"
                                BF = SupExtEntity.Points(D5, 0)
                                FA = "<polygon points='"
                                For I = 0 To BF.Count - 1 : BC = BF(I)
                                    FA &= CStr(IIf(I > 0 And I < BF.Count, " ", ""))
                                    FA &= SupExtExtents3d.RelativeX(BI, BC, False).ToString("F3") & " "
                                    FA &= SupExtExtents3d.RelativeY(BI, BC, True).ToString("F3")
                                Next
                                ' Solids are filled with their own color.
                                FA &= "' stroke='" & C1 & "' stroke-width='1' fill='" & C1 & "' />"
                                EQ.WriteLine(StrDup(2, " ") & FA.Replace("'", """"))
                            Case "Spline"
                                EO = SupExtEntity.Points(CType(D5, Spline), ES.Value)
                                FA = CStr(IIf(SupExtEntity.IsClosed(D5), "<polygon", "<polyline"))
                                FA &= " points='"
                                For I = 0 To EO.Count - 1 : EP = EO(I)
                                    FA &= CStr(IIf(I > 0 And I < EO.Count, " ", ""))
                                    FA &= SupExtExtents3d.RelativeX(BI, EP, False).ToString("F3") & " "
                                    FA &= SupExtExtents3d.RelativeY(BI, EP, True).ToString("F3")
                                Next
                                FA &= "' stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                EQ.WriteLine(StrDup(2, " ") & FA.Replace("'", """"))
                            Case Else
                                BF = SupExtEntity.Points(D5, 0)
                                FA = CStr(IIf(SupExtEntity.IsClosed(D5), "<polygon", "<polyline"))
                                FA &= " points='"
                                For I = 0 To BF.Count - 1 : BC = BF(I)
                                    FA &= CStr(IIf(I > 0 And I < BF.Count, " ", ""))
                                    FA &= SupExtExtents3d.RelativeX(BI, BC, False).ToString("F3") & " "
                                    FA &= SupExtExtents3d.RelativeY(BI, BC, True).ToString("F3")
                                Next
                                FA &= "' stroke='" & C1 & "' stroke-width='1' fill='none' />"
                                EQ.WriteLine(StrDup(2, " ") & FA.Replace("'", """"))
                        End Select
NI00:                   SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                    Next
                    SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                    ' Abort, not Commit, undoes the in-place scaling; committing here would leave
                    ' the drawing rescaled.
                    JG.Abort()
                End Using
                EQ.WriteLine("</svg>") : EQ.Close()
            End Using
        End Using
    End Sub

End Module
