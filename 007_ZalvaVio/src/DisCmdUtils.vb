' DisCmdUtils.vb
Imports System.Math
Imports DotNetSupp
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

''' <summary>
''' Provides two interactive display commands for the active editor. One switches between model
''' space and paper space inside a layout. The other zooms to the drawing extents, to the limits, or
''' to the combined bounds of selected objects. Both clear the command help first and work through
''' the shared ActEdt and ActDbs members. The zoom command stores the last chosen option in the
''' registry so it is offered as the default next time.
''' </summary>
Public Module DisCmdUtils

    Public Sub SpaceToggle()
        SetCommandHelp(ActEdt, "")
        ' TILEMODE 0 means a layout is current. Under any other value nothing is switched, and
        ' only the hint is echoed.
        If Application.GetSystemVariable("TILEMODE") = 0 Then
            ' CVPORT 1 is the paper space viewport itself, so the command enters model space
            ' through a viewport. Any other number means a viewport is active, so it returns to
            ' paper space.
            If Application.GetSystemVariable("CVPORT") = 1 Then
                SendCommand(ActEdt, "_.MSPACE", False, True, True)
                EchoString(ActEdt, "DS> Switching to Model Space", True)
                Exit Sub
            Else
                SendCommand(ActEdt, "_.PSPACE", False, True, True)
                EchoString(ActEdt, "DS> Switching to Paper Space", True)
                Exit Sub
            End If
        Else
            EchoString(ActEdt, "DS> Set TILEMODE Variable to 0 to enable Paper Space", True)
        End If
    End Sub

    Public Sub ZoomCommand()
        SetCommandHelp(ActEdt, "")

        Dim SubKey As String = "DisZomCmd"

        Dim Prp As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf + "DS> Option:")
        Prp.Keywords.Add("Extents")
        Prp.Keywords.Add("Limits")
        Prp.Keywords.Add("Objects")
        ' The default comes from the registry value PriOpt and falls back to Objects when nothing
        ' has been stored yet.
        Prp.Keywords.Default = RegGetValue("ZalvaVio", SubKey, "PriOpt", "Objects") ' Default

        Dim Res As PromptResult = ActEdt.GetKeywords(Prp)
        If Res.Status <> PromptStatus.OK Then Exit Sub

        ' The choice is saved only after a successful keyword prompt, so cancelling keeps the
        ' previous default.
        RegPutValue("ZalvaVio", SubKey, "PriOpt", Res.StringResult)

        Select Case Res.StringResult
            Case "Extents"
                Dim MinExt = CType(Application.GetSystemVariable("EXTMIN"), Point3d)
                Dim MaxExt = CType(Application.GetSystemVariable("EXTMAX"), Point3d)
                ZoomWindow(ActEdt, MinExt, MaxExt, 0.05)
            Case "Limits"
                Dim MinLim = CType(Application.GetSystemVariable("LIMMIN"), Point2d)
                Dim MaxLim = CType(Application.GetSystemVariable("LIMMAX"), Point2d)
                ZoomWindow(ActEdt, To3D(MinLim), To3D(MaxLim), 0.05)
            Case "Objects"
                Dim TypLst As New List(Of TypedValue)
                ' A Start code with the wildcard matches every entity type, so the filter admits
                ' any picked object.
                TypLst.Add(New TypedValue(DxfCode.Start, "*"))
                Dim SelFilter As New SelectionFilter(TypLst.ToArray)
                Dim ThePrmtSS As PromptSelectionResult = ActEdt.GetSelection(SelFilter)
                If ThePrmtSS.Status = PromptStatus.OK Then
                    Dim ThePickedSet As SelectionSet = ThePrmtSS.Value
                    Dim ThePickLst As New List(Of ObjectId)(ThePickedSet.GetObjectIds)
                    Using ActTrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                        Dim ObjExt As New Extents3d
                        For Each MyId As ObjectId In ThePickLst
                            Dim Cur_Obj As Entity = ActTrans.GetObject(MyId, OpenMode.ForRead)
                            ' The first picked id seeds the box and each later one widens it; for
                            ' example, boxes (0,0)-(2,1) and (1,-1)-(3,0) give (0,-1)-(3,1).
                            If MyId = ThePickLst(0) Then ObjExt = Cur_Obj.GeometricExtents Else ObjExt.AddExtents(Cur_Obj.GeometricExtents)
                        Next
                        ZoomWindow(ActEdt, ObjExt.MinPoint, ObjExt.MaxPoint, 0.05)
                        ActTrans.Commit()
                    End Using
                End If
        End Select

    End Sub

End Module
