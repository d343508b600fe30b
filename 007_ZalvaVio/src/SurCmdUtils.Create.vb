' Builds a surface from the points of the selected polylines, splines and point entities. The
' points of all selected objects are gathered into one list, purged of duplicates and
' triangulated. Each triangle becomes a three-sided face of a subdivision mesh whose indices point
' into that same list. The mesh is then converted to a surface and erased. Progress messages are
' echoed between steps, and the single transaction is committed even when there are too few points
' or no triangles.
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Partial Module SurCmdUtils
    Sub Create()

        SetCommandHelp(ActEdt(), "")


        '--------------------------------------------------- PROMPT FOR FIGURES FOR NEW SURFACE
        Dim Filter = New List(Of TypedValue)
        Filter.Add(New TypedValue(DxfCode.Start, "LWPOLYLINE,POINT,POLYLINE,SPLINE"))
        Dim SelectFilter = New SelectionFilter(Filter.ToArray())
        Dim PmtResSel As PromptSelectionResult = ActEdt.GetSelection(SelectFilter)
        If Not PmtResSel.Status = PromptStatus.OK Then Exit Sub

        Dim dt As Date = Now

        Dim Msh As New SubDMesh
        Dim Srf As New Teigha.DatabaseServices.Surface
        Using Trn As Transaction = ActDbs.TransactionManager.StartTransaction

            Dim BlkRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

            '--------------------------------------------------- MAKE LIST OF POINTS OF OBJECTS
            Dim PtsObjs As New List(Of Point3d)
            EchoString(ActEdt, "DS> Evaluating ... ", False)
            DoEvents()
            For Each Obj As ObjectId In PmtResSel.Value.GetObjectIds
                Dim Pts As List(Of Point3d) = SupExtEntity.Points(Obj.GetObject(OpenMode.ForRead), 0)
                PtsObjs.AddRange(Pts.ToArray)
            Next
            ' The mesh vertex collection is built later from this same list, so each index IndexOf
            ' returns below points at the matching mesh vertex.
            PurgeDups(PtsObjs, True)


            '------------------------------------------------------ BOUND EXTERNAL LIMIT BOUNDARY
            Dim PtsBound As New List(Of Point3d)
            ' When only one object is selected, its own points double as the boundary, so one
            ' closed polyline trims away triangles outside it. With two or more objects the list
            ' stays empty and every triangle is kept.
            If PmtResSel.Value.GetObjectIds.Length = 1 Then
                PtsBound = PtsObjs
            End If


            '------------------------------------------------------------- MAKE SURFACE FROM POINTS
            If PtsObjs.Count >= 3 Then

                EchoString(ActEdt, "DS> Evaluating, Triangulating ... ", False)
                DoEvents()

                Dim Tris As List(Of Triangle) = Triangulation.Triangulate(PtsObjs, False)

                If Tris.Count > 0 Then

                    Dim IdxColl As New Int32Collection(Tris.Count)
                    Dim PtsColl As New Point3dCollection(PtsObjs.ToArray)

                    '---------------------------------------- POINTS TO MAKE MESH MUST BE CLOCKWISE
                    For Each Tri As Triangle In Tris

                        AddPoint(BlkRec, Tri(-1))

                        '-------------------------------------------------- CHECK IF IN BOUNDARY
                        If PtsBound.Count = 0 Then
                            ' Each face takes four entries: the vertex count 3 followed by three
                            ' indices. Two kept triangles therefore give eight entries, such as
                            ' 3,a,b,c,3,d,e,f.
                            IdxColl.Add(3)
                            IdxColl.Add(PtsObjs.IndexOf(Tri.PointA))
                            IdxColl.Add(PtsObjs.IndexOf(Tri.PointB))
                            IdxColl.Add(PtsObjs.IndexOf(Tri.PointC))
                        ElseIf Encloses(PtsBound, Tri(-1), False) Then
                            IdxColl.Add(3)
                            IdxColl.Add(PtsObjs.IndexOf(Tri.PointA))
                            IdxColl.Add(PtsObjs.IndexOf(Tri.PointB))
                            IdxColl.Add(PtsObjs.IndexOf(Tri.PointC))
                        End If

                    Next

                    ' The index list is empty when the boundary test rejects every triangle, and
                    ' in that case no mesh is added.
                    If PtsColl.Count > 0 And IdxColl.Count > 0 Then
                        EchoString(ActEdt, "DS> Evaluating, Triangulating, Creating ... ", False)
                        DoEvents()
                        Msh.SetDatabaseDefaults()
                        Msh.SetSubDMesh(PtsColl, IdxColl, 0)
                        BlkRec.AppendEntity(Msh)
                        Trn.AddNewlyCreatedDBObject(Msh, True)
                        Try
                            ' On success the mesh is erased, so only the surface remains. If
                            ' conversion throws, the mesh stays in model space and the transaction
                            ' still commits.
                            Srf = Msh.ConvertToSurface(False, False)
                            BlkRec.AppendEntity(Srf)
                            Trn.AddNewlyCreatedDBObject(Srf, True)
                            Srf.UIsoLineDensity = 0
                            Srf.VIsoLineDensity = 0
                            Msh.Erase()
                        Catch ex As Exception
                            EchoString(ActEdt, "DS> Error Converting Mesh to Solid !!!", True)
                        End Try
                    End If

                Else

                    EchoString(ActEdt, "DS> Triangulation Failed", True)

                End If

            Else

                EchoString(ActEdt, "DS> Insufficient Number of Points", True)

            End If

            EchoString(ActEdt, "DS> Evaluating, Triangulating, Creating, Committing ... ", False)
            DoEvents()

            Trn.Commit()

        End Using
        Msh.Dispose()
        Srf.Dispose()

        ' Reports the seconds elapsed since the selection was accepted, formatted to four
        ' decimals.
        EchoString(ActEdt, "DS> Evaluating, Triangulating, Creating, Committing ... " & Now.Subtract(dt).TotalSeconds.ToString("0.0000 Seconds"), True)
        DoEvents()

    End Sub
End Module
