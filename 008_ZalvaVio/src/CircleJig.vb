' Drags a circle's radius interactively: the editor calls Sampler to read a distance measured from
' the circle's centre, then Update writes that radius to the circle and shows it, to three
' decimals, in MODEMACRO.
Imports IntelliCAD.ApplicationServices
Imports IntelliCAD.Runtime
Imports IntelliCAD.EditorInput

Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports IntellicadTypes
Imports System
Friend Class CircleJig
    Inherits EntityJig

    Dim JigCir As Circle
    Dim JigRad As Double
    Dim JigCen As Point3d
    Public Sub New(UseCir As Circle)

        MyBase.New(UseCir)
        JigCir = UseCir
        JigRad = JigCir.Radius
        ' The centre is read once here, and Sampler measures every distance from this point.
        JigCen = JigCir.Center

    End Sub

    Protected Overrides Function Update() As Boolean

        JigCir.Radius = JigRad

        Core.Application.SetSystemVariable("MODEMACRO", JigCir.Radius.ToString("0.000"))
        Return True

    End Function

    Protected Overrides Function Sampler(ByVal JigPmt As JigPrompts) As SamplerStatus

        Dim PP1 As New JigPromptDistanceOptions(vbLf & "DS> Radius:")

        PP1.BasePoint = JigCen
        PP1.UseBasePoint = True
        ' The prompt rejects zero and negative distances, so the radius stays positive.
        PP1.UserInputControls = UserInputControls.NoZeroResponseAccepted Or UserInputControls.NoNegativeResponseAccepted

        Dim RR1 As PromptDoubleResult = JigPmt.AcquireDistance(PP1)

        ' Any status other than OK, such as Escape, ends the drag.
        If RR1.Status <> PromptStatus.OK Then Return SamplerStatus.Cancel

        ' NoChange when the distance equals the stored radius, so Update is not called for an
        ' unchanged value.
        If RR1.Value = JigRad Then Return SamplerStatus.NoChange

        JigRad = RR1.Value

        Return SamplerStatus.OK
    End Function

End Class
