' Breaks the selected curves where they cross a chosen surface. After the surface is picked, each
' selected figure's vertices are walked as consecutive segments. Each segment is intersected with
' the surface, and the figure is broken at every valid intersection found.
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Partial Module SurCmdUtils
    Sub Break()

        SetCommandHelp(ActEdt(), "")

        '-------------------------------------------------------- PROMPT TO GET THE SURFACE
        Dim PmtOptEnt As New PromptEntityOptions(vbLf & "DS> Select Surface:")
        PmtOptEnt.SetRejectMessage(vbLf & "DS> Selection Error !")
        PmtOptEnt.AddAllowedClass(GetType(Teigha.DatabaseServices.Surface), True)
        Dim PmtResEnt As PromptEntityResult = ActEdt.GetEntity(PmtOptEnt)
        If Not PmtResEnt.Status = PromptStatus.OK Then Exit Sub

        '--------------------------------------------------- PROMPT FOR FIGURES TO BREAK BY SURFACE
        ActEdt.WriteMessage(vbLf & "DS> Select Figures to Break ...")
        Dim Filter = New List(Of TypedValue)
        Filter.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim SelectFilter = New SelectionFilter(Filter.ToArray())
        Dim PmtResSel As PromptSelectionResult = ActEdt.GetSelection(SelectFilter)
        If Not PmtResSel.Status = PromptStatus.OK Then Exit Sub

        Dim Points As New List(Of Point3d)
        Using Trn As Transaction = ActDbs.TransactionManager.StartTransaction

            Dim EntSur As Teigha.DatabaseServices.Surface = PmtResEnt.ObjectId.GetObject(OpenMode.ForRead)

            For Each Obj As ObjectId In PmtResSel.Value.GetObjectIds

                ' The list is reset for each figure, so break points from one figure are not
                ' applied to the next.
                Points = New List(Of Point3d)

                Dim Ent As Entity = Obj.GetObject(OpenMode.ForRead)
                Dim Pts As List(Of Point3d) = Vertex3dList.Points(Ent.GetData)
                ' N vertices give N-1 segments, so 4 vertices test the pairs 0-1, 1-2 and 2-3. A
                ' figure with fewer than two vertices runs no test and is passed an empty list.
                For I As Integer = 0 To Pts.Count - 2
                    Dim Pt0 As Point3d = Pts(I + 0)
                    Dim Pt1 As Point3d = Pts(I + 1)
                    Dim Pt2 As Point3d = Surfaces.Intersection(EntSur, Pt0, Pt1)
                    ' Only intersections that pass IsValid become break points.
                    If IsValid(Pt2) Then Points.Add(Pt2)
                Next

                SupExtEntity.Break(Ent, Points, True)

            Next

            Trn.Commit()

        End Using


    End Sub
End Module
