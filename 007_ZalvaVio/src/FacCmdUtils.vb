' FaceCmds asks for 3D faces and a contour interval, then builds every contour line inside one
' transaction that is committed only at the end. For each face, SupExtFace.UniquePoints gives its
' distinct corners, which are fanned into triangles from the first corner. TriContours returns
' each triangle's level crossings, and every segment becomes a line in model space. The interval
' is remembered in the registry under the SurFacCon key, and the count of lines drawn is echoed at
' the end.
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

''' <summary>
''' SurFacCon: contour lines through selected 3D faces, as SurDrwCon (MesCmdUtils.Contour) draws them on a mesh.
''' </summary>
Public Module FacCmdUtils
    Public Sub FaceCmds()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        Dim StrKey As String = "SurFacCon"
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select 3D Faces ...")
        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "3DFACE"))
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New SelectionFilter(Filtlist.ToArray))
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        Dim StrDou As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Contour Interval:")
        StrDou.AllowZero = False : StrDou.AllowNegative = False : StrDou.AllowNone = True
        ' The default is the interval used last time, or 1.0 the first time. Zero and negative
        ' intervals are refused, so TriContours never divides by zero.
        StrDou.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", StrKey, "ConInt", 1.0)
        Dim PrpDou As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(StrDou) : If PrpDou.Status <> PromptStatus.OK Then Exit Sub
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", StrKey, "ConInt", PrpDou.Value)

        Dim LinCnt As Integer = 0
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim BlkModel As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
            For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
                Dim Pts As List(Of Point3d) = SupExtFace.UniquePoints(Tx.GetObject(Sid, OpenMode.ForRead))
                ' A four-sided face is split into two triangles along its first diagonal.
                For TriIdx As Integer = 1 To Pts.Count - 2
                    For Each Seg As Segment In TriContours(Pts(0), Pts(TriIdx), Pts(TriIdx + 1), PrpDou.Value)
                        SupExtBlockRec.AddLine(BlkModel, Seg.BegPnt, Seg.EndPnt)
                        LinCnt += 1
                    Next
                Next
            Next
            Tx.Commit()
        End Using
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Contour lines drawn: " & LinCnt, True)
    End Sub

    ''' <summary>The level crossings of a triangle at every multiple of the interval strictly between its lowest and highest corner.</summary>
    Private Function TriContours(ByVal PntA As Point3d, ByVal PntB As Point3d, ByVal PntC As Point3d, ByVal ConInt As Double) As List(Of Segment)
        Dim SegLst As New List(Of Segment)
        Dim Pts As Point3d() = {PntA, PntB, PntC}
        Dim MinZ As Double = Pts.Min(Function(P) P.Z), MaxZ As Double = Pts.Max(Function(P) P.Z)
        ' Lvl starts at the multiple at or below MinZ, and that level is skipped by the Lvl > MinZ
        ' test. Example: corner heights 2.3, 3.5 and 4.1 with interval 1 start at 2.0, so the
        ' levels 3.0 and 4.0 are crossed and the loop stops at 5.0.
        Dim Lvl As Double = Math.Floor(MinZ / ConInt) * ConInt
        Do While Lvl < MaxZ
            If Lvl > MinZ Then
                Dim Crs As New List(Of Point3d)
                For I As Integer = 0 To 2
                    Dim P1 As Point3d = Pts(I), P2 As Point3d = Pts((I + 1) Mod 3)
                    ' An edge crosses the level when its ends lie on either side (one end on it counts once).
                    If (P1.Z - Lvl) * (P2.Z - Lvl) < 0 OrElse (P1.Z = Lvl AndAlso P2.Z <> Lvl) Then
                        ' The crossing test guarantees that P2.Z differs from P1.Z here. Example:
                        ' with P1.Z 2.3, P2.Z 4.1 and level 3, Par is 0.7/1.8, about 0.389 along
                        ' the edge.
                        Dim Par As Double = (Lvl - P1.Z) / (P2.Z - P1.Z)
                        Crs.Add(New Point3d(P1.X + Par * (P2.X - P1.X), P1.Y + Par * (P2.Y - P1.Y), Lvl))
                    End If
                Next
                ' Only a level met at exactly two points makes a segment, and a segment of zero
                ' length is dropped.
                If Crs.Count = 2 AndAlso Crs(0).DistanceTo(Crs(1)) > 0 Then SegLst.Add(New Segment(Crs(0), Crs(1)))
            End If
            Lvl += ConInt
        Loop
        Return SegLst
    End Function
End Module
