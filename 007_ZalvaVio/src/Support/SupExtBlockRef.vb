Imports Teigha.DatabaseServices

''' <summary>
''' Block reference helpers of the plug-in: its attributes, its block's name, its exploded objects
''' (SupGenBlockRef points here). A class of shared members imported project-wide, not a module, so
''' that a bare ToPolylines still finds the region's.
''' </summary>
Public NotInheritable Class SupExtBlockRef
  ''' <summary>The reference's attributes, tag (upper case) to text; the first of a repeated tag counts.</summary>
  Public Shared Function GetAttributes(ByVal BlkRef As BlockReference) As Dictionary(Of String, String)
    Dim RetDic As New Dictionary(Of String, String)
    For Each AttOid As ObjectId In BlkRef.AttributeCollection
      Dim AttRef As AttributeReference = AttOid.GetObject(OpenMode.ForRead)
      If Not RetDic.ContainsKey(AttRef.Tag.ToUpper) Then RetDic.Add(AttRef.Tag.ToUpper, AttRef.TextString)
    Next
    Return RetDic
  End Function

  ''' <summary>The attributes of the block reference of the id.</summary>
  Public Shared Function GetAttributes(ByVal RefOid As ObjectId) As Dictionary(Of String, String)
    Return GetAttributes(CType(RefOid.GetObject(OpenMode.ForRead), BlockReference))
  End Function

  ''' <summary>Sets the text of each attribute whose tag the dictionary holds (tags match in any case); others are left.</summary>
  Public Shared Sub SetAttributes(ByVal BlkRef As BlockReference, ByVal AttDic As Dictionary(Of String, String))
    Dim UprDic As New Dictionary(Of String, String)
    For Each AttKvp As KeyValuePair(Of String, String) In AttDic
      UprDic(AttKvp.Key.ToUpper) = AttKvp.Value
    Next
    For Each AttOid As ObjectId In BlkRef.AttributeCollection
      Dim AttRef As AttributeReference = AttOid.GetObject(OpenMode.ForRead)
      If UprDic.ContainsKey(AttRef.Tag.ToUpper) AndAlso AttRef.TextString <> UprDic(AttRef.Tag.ToUpper) Then
        AttRef.UpgradeOpen()
        AttRef.TextString = UprDic(AttRef.Tag.ToUpper)
      End If
    Next
  End Sub

  ''' <summary>The name of the reference's block; of its dynamic definition for a dynamic reference (not its anonymous *U block's).</summary>
  Public Shared Function EffectiveName(ByVal BlkRef As BlockReference) As String
    Return CType(BlkRef.DynamicBlockTableRecord.GetObject(OpenMode.ForRead), BlockTableRecord).Name
  End Function

  ''' <summary>The reference's block objects placed as the reference shows them (in no drawing); with Recurse nested references are broken up too.</summary>
  Public Shared Function ExplodedObjects(ByVal BlkRef As BlockReference, ByVal Recurse As Boolean) As List(Of Entity)
    Dim RetLst As New List(Of Entity)
    Dim ExpCol As New DBObjectCollection
    BlkRef.Explode(ExpCol)
    For Each ExpObj As Entity In ExpCol
      If Recurse AndAlso TypeOf ExpObj Is BlockReference Then
        RetLst.AddRange(ExplodedObjects(CType(ExpObj, BlockReference), True))
      Else
        RetLst.Add(ExpObj)
      End If
    Next
    Return RetLst
  End Function

  ''' <summary>
  ''' The reference's line work as polylines (lines, arcs, circles, polylines; texts as their letters'
  ''' outlines), nested references with Recurse; other objects are left out.
  ''' </summary>
  Public Shared Function ToPolylines(ByVal BlkRef As BlockReference, ByVal Recurse As Boolean) As List(Of Polyline)
    Dim RetLst As New List(Of Polyline)
    For Each ExpEnt As Entity In ExplodedObjects(BlkRef, Recurse)
      Dim NewPln As New Polyline
      Select Case True
        Case TypeOf ExpEnt Is Polyline
          NewPln = CType(ExpEnt, Polyline)
        Case TypeOf ExpEnt Is Line
          Dim CurLin As Line = CType(ExpEnt, Line)
          NewPln.AddVertexAt(0, New Point2d(CurLin.StartPoint.X, CurLin.StartPoint.Y), 0, 0, 0)
          NewPln.AddVertexAt(1, New Point2d(CurLin.EndPoint.X, CurLin.EndPoint.Y), 0, 0, 0)
          NewPln.Elevation = CurLin.StartPoint.Z
        Case TypeOf ExpEnt Is Arc
          ' The bulge is the tangent of a quarter of the arc's sweep.
          Dim CurArc As Arc = CType(ExpEnt, Arc)
          Dim ArcSwp As Double = CurArc.EndAngle - CurArc.StartAngle
          If ArcSwp <= 0 Then ArcSwp += 2 * Math.PI
          NewPln.AddVertexAt(0, New Point2d(CurArc.StartPoint.X, CurArc.StartPoint.Y), Math.Tan(ArcSwp / 4), 0, 0)
          NewPln.AddVertexAt(1, New Point2d(CurArc.EndPoint.X, CurArc.EndPoint.Y), 0, 0, 0)
          NewPln.Elevation = CurArc.Center.Z
        Case TypeOf ExpEnt Is Circle
          ' Two half circles (bulge 1).
          Dim CurCir As Circle = CType(ExpEnt, Circle)
          NewPln.AddVertexAt(0, New Point2d(CurCir.Center.X - CurCir.Radius, CurCir.Center.Y), 1, 0, 0)
          NewPln.AddVertexAt(1, New Point2d(CurCir.Center.X + CurCir.Radius, CurCir.Center.Y), 1, 0, 0)
          NewPln.SetClosed(True)
          NewPln.Elevation = CurCir.Center.Z
        Case TypeOf ExpEnt Is MText
          RetLst.AddRange(SupExtText.ToPolylines(CType(ExpEnt, MText)))
          Continue For
        Case TypeOf ExpEnt Is DBText
          RetLst.AddRange(SupExtText.ToPolylines(SupExtText.ToMtext(CType(ExpEnt, DBText))))
          Continue For
        Case Else
          Continue For
      End Select
      NewPln.SetPropertiesFrom(ExpEnt)
      RetLst.Add(NewPln)
    Next
    Return RetLst
  End Function
End Class
