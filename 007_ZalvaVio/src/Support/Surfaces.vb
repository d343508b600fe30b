Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' The drawing's surfaces (the host's faceted Surface objects) as the path and surface commands use
''' them: one picked on the command line is named by its handle; its triangles; the point where a
''' segment in space meets it.
''' </summary>
Public Module Surfaces
  ''' <summary>Asks for a surface; its handle (hex text) names it, "" when none was picked.</summary>
  Public Function EditorSelect() As String
    Dim PmtOpt As New PromptEntityOptions(vbLf & "DS> Select Surface:")
    PmtOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
    PmtOpt.AddAllowedClass(GetType(Surface), True)
    Dim PmtRes As PromptEntityResult = ActEdt.GetEntity(PmtOpt)
    If PmtRes.Status <> PromptStatus.OK Then Return ""
    Return PmtRes.ObjectId.Handle.ToString
  End Function

  ''' <summary>The surface's faces as triangles (a face of more corners as a fan from its first), numbered from 0.</summary>
  Public Function Triangles(ByVal CurSur As Surface) As List(Of Triangle)
    Dim TriLst As New List(Of Triangle)
    For Each FacPts As Point3d() In CurSur.GetFaces
      For PntIdx As Integer = 1 To FacPts.Length - 2
        TriLst.Add(New Triangle(FacPts(0), FacPts(PntIdx), FacPts(PntIdx + 1), TriLst.Count))
      Next
    Next
    Return TriLst
  End Function

  ''' <summary>Where the segment BegPnt-EndPnt meets the surface named by its handle (see the other overload); an invalid point when it misses or there is no such surface.</summary>
  Public Function Intersection(ByVal SurNam As String, ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Point3d
    Dim SurHnd As Long
    If Not Long.TryParse(SurNam, Globalization.NumberStyles.HexNumber, Nothing, SurHnd) Then Return NoPoint()
    Dim SurOid As ObjectId = ActDbs.GetObjectId(False, New Handle(SurHnd), 0)
    If SurOid.IsNull Then Return NoPoint()
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurSur As Surface = TryCast(CurTrn.GetObject(SurOid, OpenMode.ForRead), Surface)
      If CurSur Is Nothing Then Return NoPoint()
      Return Intersection(CurSur, BegPnt, EndPnt)
    End Using
  End Function

  ''' <summary>Where the segment BegPnt-EndPnt meets the surface, the meeting nearest BegPnt; an invalid point (NaN) when it misses.</summary>
  Public Function Intersection(ByVal CurSur As Surface, ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Point3d
    Dim SegDir As Vector3d = BegPnt.GetVectorTo(EndPnt)
    Dim BstPrm As Double = Double.MaxValue
    For Each Tri As Triangle In Triangles(CurSur)
      ' The segment's parameter where it crosses the triangle's plane inside the triangle.
      Dim EdgAB As Vector3d = Tri.PointA.GetVectorTo(Tri.PointB), EdgAC As Vector3d = Tri.PointA.GetVectorTo(Tri.PointC)
      Dim PrpVec As Vector3d = SegDir.CrossProduct(EdgAC)
      Dim Det As Double = EdgAB.DotProduct(PrpVec)
      If Math.Abs(Det) < 0.000000000001 Then Continue For
      Dim OrgVec As Vector3d = Tri.PointA.GetVectorTo(BegPnt)
      Dim BarU As Double = OrgVec.DotProduct(PrpVec) / Det
      If BarU < -0.000000001 OrElse BarU > 1.000000001 Then Continue For
      Dim QVec As Vector3d = OrgVec.CrossProduct(EdgAB)
      Dim BarV As Double = SegDir.DotProduct(QVec) / Det
      If BarV < -0.000000001 OrElse BarU + BarV > 1.000000001 Then Continue For
      Dim SegPrm As Double = EdgAC.DotProduct(QVec) / Det
      If SegPrm >= -0.000000001 AndAlso SegPrm <= 1.000000001 AndAlso SegPrm < BstPrm Then BstPrm = SegPrm
    Next
    If BstPrm = Double.MaxValue Then Return NoPoint()
    Return BegPnt + SegDir * BstPrm
  End Function

  Private Function NoPoint() As Point3d
    Return New Point3d(Double.NaN, Double.NaN, Double.NaN)
  End Function

  ''' <summary>The mesh's faces as triangles (a face of more corners as a fan from its first), numbered from 0.</summary>
  Public Function Triangles(ByVal CurMsh As SubDMesh) As List(Of Triangle)
    Dim TriLst As New List(Of Triangle)
    Dim VtxLst As Point3dCollection = CurMsh.Vertices
    Dim FacLst As Int32Collection = CurMsh.FaceArray
    Dim FacIdx As Integer = 0
    While FacIdx < FacLst.Count
      For PntIdx As Integer = 2 To FacLst(FacIdx) - 1
        TriLst.Add(New Triangle(VtxLst(FacLst(FacIdx + 1)), VtxLst(FacLst(FacIdx + PntIdx)), VtxLst(FacLst(FacIdx + PntIdx + 1)), TriLst.Count))
      Next
      FacIdx += FacLst(FacIdx) + 1
    End While
    Return TriLst
  End Function

  ''' <summary>
  ''' The polyface mesh's faces as triangles, numbered from 0: its vertices come first, then its face
  ''' records, each of up to four vertex numbers (from 1; negative for a hidden edge; 0 for no fourth).
  ''' </summary>
  Public Function Triangles(ByVal CurMsh As PolyFaceMesh) As List(Of Triangle)
    Dim TriLst As New List(Of Triangle)
    Dim VtxLst As New List(Of Point3d)
    For Each SubOid As ObjectId In CurMsh
      Dim SubObj As DBObject = SubOid.GetObject(OpenMode.ForRead)
      If TypeOf SubObj Is PolyFaceMeshVertex Then
        VtxLst.Add(CType(SubObj, PolyFaceMeshVertex).Position)
      ElseIf TypeOf SubObj Is FaceRecord Then
        Dim FacRec As FaceRecord = CType(SubObj, FaceRecord)
        Dim FacPts As List(Of Point3d) = Enumerable.Range(0, 4).Select(Function(I) Math.Abs(CInt(FacRec.GetVertexAt(I)))).Where(Function(N) N > 0).Select(Function(N) VtxLst(N - 1)).ToList
        For PntIdx As Integer = 1 To FacPts.Count - 2
          TriLst.Add(New Triangle(FacPts(0), FacPts(PntIdx), FacPts(PntIdx + 1), TriLst.Count))
        Next
      End If
    Next
    Return TriLst
  End Function

  ''' <summary>The polygon mesh's grid (MSize rows of NSize vertices; a closed way joins its last row or column to the first) as two triangles per cell, numbered from 0.</summary>
  Public Function Triangles(ByVal CurMsh As PolygonMesh) As List(Of Triangle)
    Dim TriLst As New List(Of Triangle)
    Dim VtxLst As New List(Of Point3d)
    For Each SubOid As ObjectId In CurMsh
      Dim SubObj As DBObject = SubOid.GetObject(OpenMode.ForRead)
      If TypeOf SubObj Is PolygonMeshVertex Then VtxLst.Add(CType(SubObj, PolygonMeshVertex).Position)
    Next
    Dim MCnt As Integer = CurMsh.MSize, NCnt As Integer = CurMsh.NSize
    If MCnt < 2 OrElse NCnt < 2 OrElse VtxLst.Count < MCnt * NCnt Then Return TriLst
    For MIdx As Integer = 0 To If(CurMsh.IsMClosed, MCnt - 1, MCnt - 2)
      For NIdx As Integer = 0 To If(CurMsh.IsNClosed, NCnt - 1, NCnt - 2)
        Dim PntA As Point3d = VtxLst(MIdx * NCnt + NIdx), PntB As Point3d = VtxLst(MIdx * NCnt + (NIdx + 1) Mod NCnt)
        Dim PntC As Point3d = VtxLst(((MIdx + 1) Mod MCnt) * NCnt + (NIdx + 1) Mod NCnt), PntD As Point3d = VtxLst(((MIdx + 1) Mod MCnt) * NCnt + NIdx)
        TriLst.Add(New Triangle(PntA, PntB, PntC, TriLst.Count))
        TriLst.Add(New Triangle(PntA, PntC, PntD, TriLst.Count))
      Next
    Next
    Return TriLst
  End Function

  ''' <summary>The triangles of a mesh or surface opened as a plain object, by its kind (see the overloads above).</summary>
  Public Function Triangles(ByVal CurObj As DBObject) As List(Of Triangle)
    If TypeOf CurObj Is SubDMesh Then Return Triangles(CType(CurObj, SubDMesh))
    If TypeOf CurObj Is PolyFaceMesh Then Return Triangles(CType(CurObj, PolyFaceMesh))
    If TypeOf CurObj Is PolygonMesh Then Return Triangles(CType(CurObj, PolygonMesh))
    Return Triangles(CType(CurObj, Surface))
  End Function
End Module
