' Reports statistics for the triangles of one selected surface. The surface's triangles are
' extracted and summarized into a dictionary by TriangleList.Statistics, and that dictionary fills
' a grid that is then shown as output.
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports Teigha.DatabaseServices

Partial Module SurCmdUtils
    Sub Report()

        SetCommandHelp(ActEdt(), "")

        '-------------------------------------------------------- PROMPT TO GET THE SURFACE
        Dim PmtOptEnt As New PromptEntityOptions(vbLf & "DS> Select Surface:")
        PmtOptEnt.SetRejectMessage(vbLf & "DS> Selection Error !")
        ' Passing True also accepts classes derived from Surface.
        PmtOptEnt.AddAllowedClass(GetType(Teigha.DatabaseServices.Surface), True)
        Dim PmtResEnt As PromptEntityResult = ActEdt.GetEntity(PmtOptEnt)
        If Not PmtResEnt.Status = PromptStatus.OK Then Exit Sub


        '--------------------------------------------------- SHOW STATISTICS OF SURFACE TRIANGLES
        Using Trn As Transaction = ActDbs.TransactionManager.StartTransaction

            '---------------------------------------------------------------------- TRIANGLES
            Dim Strs = TriangleList.Statistics(Surfaces.Triangles(PmtResEnt.ObjectId.GetObject(OpenMode.ForRead)))

            '-------------------------------------------------- DATA GRID FOR DICTIONARY VIEW
            Using Grd As New DataGridView
                FillFromDictionary(Grd, Strs)
                ' The grid is disposed once output returns, so it is used only while the
                ' transaction is open.
                PromptOutput(Grd)
            End Using

            Trn.Commit()

        End Using

    End Sub
End Module
