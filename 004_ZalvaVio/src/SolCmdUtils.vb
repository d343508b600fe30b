' Adds three solid-modelling commands to AutoCAD, each driven by an interactive selection.
' ConvexHull reads the selected point entities, computes their 3D hull with MIConvexHull, and
' passes the triangular faces to FormBestCase, which adds a solid or, failing that, a mesh.
' ExplodeToFaces replaces each selected solid's triangulated surface with 3D faces. ExtrudePath
' sweeps a circle, ellipse, polygon or rectangle profile along each selected polyline. Sizes and
' choices are kept in the registry per command name, so each prompt offers the previous answer as
' its default.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports MIConvexHull

Module SolCmdUtils

#Region "Convex Hull"

  ''' <summary>
  ''' Collects the positions of the selected points, builds their convex hull and hands its faces to
  ''' FormBestCase. Nothing happens when the selection is cancelled or empty.
  ''' </summary>
  Public Sub ConvexHull()

    'Prerequisite(s) 
    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    'Initializations
    Dim sCmdNam$ = "SolCnvHul"

    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select points for convex hull ...", True)

    'selection criterias
    Dim Filtro As SelectionFilter
    Dim FilterList As New List(Of TypedValue)
    With FilterList
      ' Group code 0 holds the entity type, so only point entities can be picked.
      Dim tvPnt As New TypedValue(CInt(DxfCode.Start), "POINT")
      .Add(tvPnt)
    End With
    Filtro = New SelectionFilter(FilterList.ToArray)

    'get the objects
    Dim PSRslt = SupExtEditor.ActEdt.GetSelection(Filtro)

    'check result
    If PSRslt.Status = PromptStatus.OK Then

      'temp
      Dim SldID As ObjectId = ObjectId.Null

      'convert to list of ObjectIds
      Dim ObjIDLst As New List(Of ObjectId)(PSRslt.Value.GetObjectIds)

      'instantiate transaction
      Dim ActTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      'using transaction
      Using ActTrn

        Dim pnts As List(Of Double())
        ' Declared as Object, so the Faces member of the hull result below is resolved at run
        ' time.
        Dim lstVrts As Object
        Dim vertices As List(Of Triangle)

        'prerequisites
        pnts = New List(Of Double())
        'convert Autocad Points lists into Vertices lists
        For Each Obj As ObjectId In ObjIDLst
          ' The selection filter guarantees a point entity, so this cast holds for every selected
          ' id.
          Dim DbP As DBPoint = Obj.GetObject(OpenMode.ForRead)
          pnts.Add(SupExtPoint3d.Point2Array(DbP.Position))
        Next

        'create convex hull
        lstVrts = MIConvexHull.ConvexHull.Create(pnts.ToArray, 0.0000000001)

        'finalization
        vertices = New List(Of Triangle)

        'convert convex hull Vertices lists into Points lists
        For Each f As DefaultConvexFace(Of DefaultVertex) In lstVrts.Faces
          ' Each hull face is a triangle in 3D, so it has exactly three vertices, and indices 0 to
          ' 2 cover the whole face.
          Dim A As Point3d = SupExtPoint3d.Array2Point(f.Vertices(0).Position)
          Dim B As Point3d = SupExtPoint3d.Array2Point(f.Vertices(1).Position)
          Dim C As Point3d = SupExtPoint3d.Array2Point(f.Vertices(2).Position)
          vertices.Add(New Triangle(A, B, C, 0))
        Next

        'form best case
        SldID = FormBestCase(vertices)

        'commit transaction
        ActTrn.Commit()

      End Using

    End If

  End Sub

#End Region

#Region "Explode To Faces"

  ''' <summary>
  ''' Triangulates each selected solid and draws one 3D face per triangle in model space, copying
  ''' the solid's display properties onto each face. When DELOBJ is above zero, the processed solids
  ''' are erased in the same transaction.
  ''' </summary>
  Public Sub ExplodeToFaces()

    'Prerequisite(s) 
    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    'selection criterias
    Dim Filtro As SelectionFilter
    Dim FilterList As New List(Of TypedValue)
    With FilterList
      ' Limits the selection to 3D solid entities.
      Dim tvSol As New TypedValue(CInt(DxfCode.Start), "3DSOLID")
      .Add(tvSol)
    End With
    Filtro = New SelectionFilter(FilterList.ToArray)

    'Check if erase on success is active
    Dim DoDel As Boolean = Application.GetSystemVariable("DELOBJ") > 0

    'Initializations
    Dim SldLst As New List(Of ObjectId)

    'inform
    If DoDel Then _
      SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> NOTICE: Source Solid(s) Will Be Deleted !!!", True)

    'get the objects
    Dim PSRslt = SupExtEditor.ActEdt.GetSelection(Filtro)

    'check result
    If PSRslt.Status = PromptStatus.OK Then

      'convert to list of ObjectIds
      Dim ObjIDLst As New List(Of ObjectId)(PSRslt.Value.GetObjectIds)

      'instantiate transaction
      Dim ActTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      'using transaction
      Using ActTrn

        'get modelspace
        Dim ActSpc As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)

        'inner circle
        For Each SolID As ObjectId In ObjIDLst

          'get solid3d
          Dim Sold As Solid3d = SolID.GetObject(OpenMode.ForRead)

          ' This list holds triangles, not vertices. Each entry gives three corners of the solid's
          ' surface.
          Dim vrtLst As List(Of Triangle) = SupExtSolid3d.ToTriangles(Sold)

          ' Solids yielding fewer than three triangles are skipped. They get no faces, and because
          ' they are not added to SldLst they are never erased.
          If vrtLst.Count < 3 Then Continue For

          For Each Vert As Triangle In vrtLst
            ' A 3D face always takes four corners. Repeating the first corner as the fourth makes
            ' it draw as a triangle.
            Dim NewFac As Face = SupExtBlockRec.AddFace(ActSpc, Vert.PointA, Vert.PointB, Vert.PointC, Vert.PointA)
            NewFac.SetPropertiesFrom(Sold)
          Next
          ' Only solids that produced faces are recorded for erasure.
          SldLst.Add(SolID)

        Next

        ' Erasing before the commit keeps deletion and face creation in one transaction, so a
        ' failure before this point discards both.
        If DoDel Then SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, SldLst)

        'commit transaction
        ActTrn.Commit()

      End Using

    End If

  End Sub

#End Region

#Region "Extrude Path"

  ''' <summary>
  ''' Asks for a profile shape, then for each selected polyline builds that profile, turns it into a
  ''' region and extrudes it along the polyline into a new solid. The shape keyword is asked once
  ''' for all paths. Its size prompts are asked again for every path, each time defaulting to the
  ''' last accepted values.
  ''' </summary>
  Public Sub ExtrudePath()

    'Prerequisite(s) 
    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    'Initializations
    Dim sCmdNam$ = "SolExtPth"

    'selection criterias
    Dim Filtro As SelectionFilter
    Dim FilterList As New List(Of TypedValue)
    With FilterList
      ' Accepts both old-style and lightweight polylines, both of which are curves for the path
      ' sweep.
      Dim tvPLn As New TypedValue(CInt(DxfCode.Start), "POLYLINE,LWPOLYLINE")
      .Add(tvPLn)
    End With
    Filtro = New SelectionFilter(FilterList.ToArray)

    'get the objects
    Dim PSRslt = SupExtEditor.ActEdt.GetSelection(Filtro)

    'check
    If PSRslt.Status = PromptStatus.OK Then

      Dim PrmOpn As New PromptKeywordOptions(vbCrLf & "DS> Extrude Shape:")
      PrmOpn.Keywords.Add("Circle")
      PrmOpn.Keywords.Add("Ellipse")
      PrmOpn.Keywords.Add("Polygon")
      PrmOpn.Keywords.Add("Rectangle")
      ' Reads the last chosen shape from the registry, falling back to Circle, so pressing Enter
      ' repeats the previous shape.
      PrmOpn.Keywords.Default = DotNetSupp.GenRegistry _
                                          .RegGetValue("ZalvaVio", sCmdNam, "PriOpt", "Circle")

      Dim PrmRst = SupExtEditor.ActEdt.GetKeywords(PrmOpn)

      ' A typed keyword reports Keyword and an accepted default can report OK, so both mean a
      ' shape was chosen.
      If PrmRst.Status = PromptStatus.OK Or PrmRst.Status = PromptStatus.Keyword Then

        'initializations
        Dim DBOColn As New DBObjectCollection

        'update registry
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "PriOpt", PrmRst.StringResult)

        'instantiate transaction
        Dim ActTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
        Using ActTrn

          'process
          For Each ObjIDB As ObjectId In PSRslt.Value.GetObjectIds

            'start each path with a fresh profile
            DBOColn.Clear()

            ' The start point (parameter 0) and the point at parameter 1 give the direction of the
            ' path's first segment. That direction is used as each profile's normal, so the
            ' profile stands across the path where it begins.
            Dim Curv As Curve = ObjIDB.GetObject(OpenMode.ForRead)
            Dim ptNxt As Point3d = Curv.GetPointAtParameter(0)
            Dim ptEnd As Point3d = Curv.GetPointAtParameter(1)

            'process
            Select Case PrmRst.StringResult

              ' Each shape saves its values to the registry only after every one of its prompts
              ' succeeds. A cancelled prompt leaves the stored defaults unchanged and leaves
              ' DBOColn empty.
              Case "Circle"
                'circle
                Dim PrmOpb As New PromptDoubleOptions(vbCrLf & "DS> Circle Diameter:")
                PrmOpb.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "CirDia", 1.0#)
                Dim PrmRsb = SupExtEditor.ActEdt.GetDouble(PrmOpb)
                If PrmRsb.Status = PromptStatus.OK Then

                  'change registry settings
                  DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "CirDia", PrmRsb.Value)

                  'create circle
                  Dim CirObj As New Circle
                  CirObj.SetPropertiesFrom(Curv)
                  CirObj.Center = ptNxt
                  ' The prompt asks for a diameter, so the radius is half of it. For example, 10
                  ' gives a radius of 5.
                  CirObj.Radius = 0.5 * PrmRsb.Value
                  ' The vector need not be unit length here, because only its direction sets the
                  ' circle's plane.
                  CirObj.Normal = ptNxt.GetVectorTo(ptEnd)

                  DBOColn.Add(CirObj)

                End If

              Case "Ellipse"
                'ellipse
                'major diameter
                Dim PrmOpb As New PromptDoubleOptions(vbCrLf & "DS> Ellipse Width:")
                PrmOpb.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "EllWid", 1.0#)
                Dim PrmRsb = SupExtEditor.ActEdt.GetDouble(PrmOpb)
                If PrmRsb.Status = PromptStatus.OK Then

                  'minor diameter
                  Dim PrmOpc As New PromptDoubleOptions(vbCrLf & "DS> Ellipse Height:")
                  PrmOpc.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "EllHgt", 1.0#)
                  Dim PrmRsc = SupExtEditor.ActEdt.GetDouble(PrmOpc)
                  If PrmRsc.Status = PromptStatus.OK Then

                    'rotation angle
                    Dim PrmOpd As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                    PrmOpd.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "EllRot", 0.0#)
                    Dim PrmRsd = SupExtEditor.ActEdt.GetDouble(PrmOpd)
                    If PrmRsd.Status = PromptStatus.OK Then

                      'change registry settings
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "EllWid", PrmRsb.Value)
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "EllHgt", PrmRsc.Value)
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "EllRot", PrmRsd.Value)

                      'instantiate
                      Dim nrmVct = ptNxt.GetVectorTo(ptEnd).GetNormal()
                      ' The major axis lies in the profile plane, and its length is half the
                      ' larger of width and height. For example, width 4 and height 2 give a
                      ' half-axis of 2.
                      Dim majVctA = nrmVct.GetPerpendicularVector().GetNormal().MultiplyBy(0.5 * Math.Max(PrmRsb.Value, PrmRsc.Value))
                      ' When the height is the larger value, crossing with the unit normal turns
                      ' the major axis 90 degrees within the plane without changing its length, so
                      ' the long side follows the height.
                      If PrmRsc.Value > PrmRsb.Value Then majVctA = nrmVct.CrossProduct(majVctA)
                      ' An ellipse wants the minor-to-major ratio, which is always at most 1. For
                      ' both 4 by 2 and 2 by 4 the ratio is 0.5.
                      Dim Radius = Math.Min(PrmRsb.Value, PrmRsc.Value) / Math.Max(PrmRsb.Value, PrmRsc.Value)

                      'create
                      Dim EllObj As New Ellipse(New Point3d, nrmVct, majVctA, Radius, 0, 2 * Math.PI)
                      'modify
                      If Not PrmRsd.Value.Equals(0) Then EllObj.TransformBy(
                        Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(PrmRsd.Value), EllObj.Normal, New Point3d))
                      DBOColn.Add(EllObj)

                    End If

                  End If

                End If

              ' Builds a closed regular polygon centred on the origin with the entered number of
              ' sides.
              Case "Polygon"
                'polygon
                'number of sides
                Dim PrmOpb As New PromptIntegerOptions(vbCrLf & "DS> Number of Sides:")
                ' Fewer than three sides cannot enclose an area, so the prompt refuses such
                ' values.
                PrmOpb.LowerLimit = 3
                PrmOpb.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "PolSid", 3)
                Dim PrmRsb = SupExtEditor.ActEdt.GetInteger(PrmOpb)
                If PrmRsb.Status = PromptStatus.OK Then

                  'inscribed diameter
                  Dim PrmOpc As New PromptDoubleOptions(vbCrLf & "DS> Inscribed Diameter:")
                  PrmOpc.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "PolDia", 1.0#)
                  Dim PrmRsc = SupExtEditor.ActEdt.GetDouble(PrmOpc)
                  If PrmRsc.Status = PromptStatus.OK Then

                    'rotation angle
                    Dim PrmOpd As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                    PrmOpd.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "PolRot", 0.0#)
                    Dim PrmRsd = SupExtEditor.ActEdt.GetDouble(PrmOpd)
                    If PrmRsd.Status = PromptStatus.OK Then

                      'change registry settings
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "PolSid", PrmRsb.Value)
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "PolDia", PrmRsc.Value)
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "PolRot", PrmRsd.Value)

                      'initializations
                      Dim idx% = 0

                      'instantiate
                      Dim fInc = 360 / PrmRsb.Value

                      'create
                      Dim PlnObj As New Polyline(PrmRsb.Value)
                      ' The step is 360 divided by the side count. With 4 sides the angles are 0,
                      ' 90, 180 and 270; the loop stops short of 360, which would repeat the first point.
                      For Ang As Double = 0 To 360 - fInc / 2 Step fInc

                        ' Every vertex lies half the entered diameter from the origin. With 6
                        ' sides and a diameter of 2, the vertices are 1 unit out, 60 degrees
                        ' apart.
                        Dim PntPol = SupExtPoint3d.PointPolar(New Point3d, Ang, 0.5 * PrmRsc.Value)
                        PlnObj.AddVertexAt(idx, SupExtPoint3d.To2D(PntPol), 0, 0, 0)
                        idx += 1

                      Next

                      'modify
                      PlnObj.Closed = True
                      ' Setting the normal after the vertices reorients the flat outline into the
                      ' plane across the path.
                      PlnObj.Normal = ptNxt.GetVectorTo(ptEnd)
                      ' The optional rotation turns the outline about its own normal through the
                      ' origin and is skipped when the angle is exactly zero. Degrees are
                      ' converted to radians first.
                      If Not PrmRsd.Value.Equals(0) Then PlnObj.TransformBy(
                        Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(PrmRsd.Value), PlnObj.Normal, New Point3d))

                      DBOColn.Add(PlnObj)

                    End If

                  End If

                End If

              ' Builds a closed rectangle centred on the origin.
              Case "Rectangle"
                'rectangle

                'width
                Dim PrmOpb As New PromptDoubleOptions(vbCrLf & "DS> Rectangle Width:")
                PrmOpb.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "RecWid", 1.0#)
                Dim PrmRsb = SupExtEditor.ActEdt.GetDouble(PrmOpb)
                If PrmRsb.Status = PromptStatus.OK Then

                  'height
                  Dim PrmOpc As New PromptDoubleOptions(vbCrLf & "DS> Rectangle Height:")
                  PrmOpc.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "RecHgt", 1.0#)
                  Dim PrmRsc = SupExtEditor.ActEdt.GetDouble(PrmOpc)
                  If PrmRsc.Status = PromptStatus.OK Then

                    'rotation angle
                    Dim PrmOpd As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                    PrmOpd.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sCmdNam, "RecRot", 0.0#)
                    Dim PrmRsd = SupExtEditor.ActEdt.GetDouble(PrmOpd)
                    If PrmRsd.Status = PromptStatus.OK Then

                      'change registry settings
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "RecWid", PrmRsb.Value)
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "RecHgt", PrmRsc.Value)
                      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sCmdNam, "RecRot", PrmRsd.Value)

                      'create (half width and half height around the origin)
                      Dim RecObj As New Polyline(4)
                      ' Vertices go in the order lower-left, upper-left, upper-right, lower-right.
                      ' For example, width 4 and height 2 give the corners (-2,-1), (-2,1), (2,1)
                      ' and (2,-1).
                      RecObj.AddVertexAt(0, New Point2d(-0.5 * PrmRsb.Value, -0.5 * PrmRsc.Value), 0, 0, 0)
                      RecObj.AddVertexAt(1, New Point2d(-0.5 * PrmRsb.Value, +0.5 * PrmRsc.Value), 0, 0, 0)
                      RecObj.AddVertexAt(2, New Point2d(+0.5 * PrmRsb.Value, +0.5 * PrmRsc.Value), 0, 0, 0)
                      RecObj.AddVertexAt(3, New Point2d(+0.5 * PrmRsb.Value, -0.5 * PrmRsc.Value), 0, 0, 0)
                      RecObj.Closed = True

                      'modify
                      RecObj.Normal = ptNxt.GetVectorTo(ptEnd)
                      If Not PrmRsd.Value.Equals(0) Then RecObj.TransformBy(
                        Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(PrmRsd.Value), RecObj.Normal, New Point3d))

                      DBOColn.Add(RecObj)

                    End If

                  End If

                End If

            End Select

            'nothing to extrude
            If DBOColn.Count = 0 Then Continue For

            'create region
            Using DboRgn = Region.CreateFromCurves(DBOColn)

              ' Created before the Try so the Catch can tell whether it was ever added to the
              ' database.
              Dim XtdSol As New Solid3d
              Try

                'extrude solid 
                ' Each collection holds a single closed curve, so the first region is the profile.
                ' Taper is 0.
                XtdSol.ExtrudeAlongPath(CType(DboRgn(0), Region), Curv, 0)

                'add to database
                SupExtEditor.ActSpc.AppendEntity(XtdSol)
                SupExtEditor.ActTrn.AddNewlyCreatedDBObject(XtdSol, True)

              Catch ex As Exception

                ' A solid that failed before being appended has a null ObjectId and is owned by no
                ' database, so it is disposed here. One failing path only prints its id, and the
                ' loop carries on with the next.
                If XtdSol.ObjectId.IsNull Then XtdSol.Dispose()
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Processing [" & SupExtObjectId.AsString(ObjIDB) & "]", True)

              End Try

            End Using 'DboRgn

            'release the profile curves
            For Each PrfObj As DBObject In DBOColn
              ' The profile curves were never added to the database, so each one is disposed here
              ' once its region has been used.
              PrfObj.Dispose()
            Next

          Next

          'commit transaction 
          ActTrn.Commit()

        End Using

      End If

    End If

  End Sub

#End Region

#Region "Solid Utilities"

  ''' <summary>Form best case
  ''' </summary>
  ''' <param name="TriLst">List of Triangles</param>
  Private Function FormBestCase(TriLst As List(Of Triangle)) As ObjectId

    'initializations
    Dim newId As ObjectId = ObjectId.Null

    'get modelspace
    Dim ActSpc As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)

    ' Gathers all triangle corners. Points shared by neighbouring faces appear more than once
    ' until the purge below.
    Dim PntLst As New List(Of Point3d)

    ' Each triangle contributes three corners, so a tetrahedral hull of 4 faces yields 12 entries
    ' before the purge leaves its 4 distinct points.
    For Each Tri As Triangle In TriLst

      'get points from triangle
      PntLst.Add(Tri.PointA)
      PntLst.Add(Tri.PointB)
      PntLst.Add(Tri.PointC)

    Next

    'purge duplicates
    SupExtPoint3d.PurgeDups(PntLst, False)

    'create triangle 
    Dim TriVer As New Int32Collection

    'process
    For Each Tri As Triangle In TriLst

      'add info number
      TriVer.Add(3)

      'add vertex
      TriVer.Add(PntLst.IndexOf(Tri.PointA))
      ' Each face is written as a count followed by vertex indices: 3, then the positions of its
      ' corners in the purged list. A tetrahedron therefore gives 16 integers.
      TriVer.Add(PntLst.IndexOf(Tri.PointB))
      TriVer.Add(PntLst.IndexOf(Tri.PointC))

    Next
    'instantiate
    Dim NewMsh As New SubDMesh

    'set database defaults
    NewMsh.SetDatabaseDefaults()

    'set points and faces
    NewMsh.SetSubDMesh(SupExtPntCollection.ToCollection(PntLst), TriVer, 0)

    'convert to solid
    Try
      ' The first argument asks for a faceted rather than smoothed conversion. If it succeeds, the
      ' mesh was never added to the database and is disposed.
      Dim NewSld As Solid3d = NewMsh.ConvertToSolid(False, True)
      ActSpc.AppendEntity(NewSld)
      SupExtEditor.ActTrn.AddNewlyCreatedDBObject(NewSld, True)
      newId = NewSld.ObjectId
      NewMsh.Dispose()
    Catch ex As Exception

      'fall to mesh (it had to be done that way...)
      ActSpc.AppendEntity(NewMsh)
      ' When conversion throws, the mesh itself is added instead, so the hull still appears as a
      ' mesh.
      SupExtEditor.ActTrn.AddNewlyCreatedDBObject(NewMsh, True)
      newId = NewMsh.ObjectId

    End Try

    ' Returns the id of whichever entity was added, solid or mesh.
    Return newId

  End Function

#End Region

End Module
