' Snaps figure vertices that lie on a selected circle's circumference to that circle's centre. It
' prompts for a selection, collects the circles, then rewrites the vertices of every other
' selected entity. Vertices are read with GenFigures.GetData and written back with
' GenFigures.SetData, all inside one transaction that is committed at the end.
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports SupExtDatabase = ZalvaVio.SupExtDatabase
Imports SupExtEditor = ZalvaVio.SupExtEditor
Imports Misc = ZalvaVio.Misc
Imports System
Imports System.Collections.Generic
Imports System.Math
Imports DotNetSupp.GenArray
Imports DotNetSupp.GenComparer
Imports DotNetSupp.GenDouble
Imports DotNetSupp.GenInteger
Imports DotNetSupp.GenString

Public Module ObjCmdUtils

    Public Sub CircleRestore()
        '=========================================
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf + "DS> Select Figures and Circles ...")
        Dim Filterlist As New List(Of TypedValue)
        ' Only these DXF types can be picked; circles are the snap targets and every other type is
        ' treated as a figure to edit.
        Filterlist.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE,CIRCLE"))
        Dim SelFilter As New SelectionFilter(Filterlist.ToArray())
        Dim PromptRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SelFilter)
        If PromptRes.Status <> PromptStatus.OK Then Exit Sub
        Dim SelObjIds As New List(Of ObjectId)(PromptRes.Value.GetObjectIds())
        ' Circles are keyed by centre, so if two circles share a centre, only the first circle's
        ' radius is kept.
        Dim Circles As Dictionary(Of Point3d, Double) = New Dictionary(Of Point3d, Double)
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
            For Each ObjId As ObjectId In SelObjIds
                If ObjId.ObjectClass.DxfName = "CIRCLE" Then
                    Dim Circle As Circle = ObjId.GetObject(OpenMode.ForRead)
                    If Not Circles.ContainsKey(Circle.Center) Then Circles.Add(Circle.Center, Circle.Radius)
                End If
            Next
            ' With no circles there is nothing to snap to, so no figure is opened for edit.
            If Circles.Count > 0 Then
                For Each ObjId As ObjectId In SelObjIds
                    If ObjId.ObjectClass.DxfName = "CIRCLE" Then Continue For ' Skip circles
                    Dim Modified As Boolean = False
                    Dim Entity As Entity = ObjId.GetObject(OpenMode.ForWrite)
                    Dim ListOfVertex3ds As List(Of Vertex3d) = GenFigures.GetData(Entity)
                    For Each Vertex3d As Vertex3d In ListOfVertex3ds
                        For Each Pt As KeyValuePair(Of Point3d, Double) In Circles
                            Dim Dist As Double = SupExtMath.Distance(Vertex3d.Point, Pt.Key, False)
                            ' Both values are rounded to five decimals before comparing, so a
                            ' distance of 2.4999996 matches a radius of 2.5.
                            If RoundTo(Dist, 5) = RoundTo(Pt.Value, 5) Then
                                ' The vertex keeps its own Z. Any circles checked after this one
                                ' measure from the moved point.
                                Vertex3d.Point = New Point3d(Pt.Key.X, Pt.Key.Y, Vertex3d.Point.Z)
                                Modified = True
                            End If
                        Next
                    Next
                    ' Write the vertices back only when at least one vertex moved.
                    If Modified Then Call GenFigures.SetData(Entity, ListOfVertex3ds)
                Next
            Else
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> No Circle Objects Selected !!!", True)
            End If
            Trans.Commit()
        End Using
    End Sub
End Module
