' Lets the user drag a circle's radius interactively. The editor calls Sampler to read a distance
' from the circle's center, and Update applies that value to the circle and shows it through
' MODEMACRO. JigRad carries the sampled value between the two calls.
Imports BricscadApp = Bricscad.ApplicationServices.Application
Imports BricscadDb = Teigha.DatabaseServices
Imports BricscadEd = Bricscad.EditorInput
Imports BricscadGe = Teigha.Geometry

Class CircleJig : Inherits BricscadEd.EntityJig

    Dim JigCir As BricscadDb.Circle
    Dim JigRad As Double
    Dim JigCen As BricscadGe.Point3d

    Sub New(UseCir As BricscadDb.Circle)

        MyBase.New(UseCir)
        Me.JigCir = UseCir
        ' Seeding with the current radius makes a first sample equal to it return NoChange.
        JigRad = JigCir.Radius
        JigCen = JigCir.Center

    End Sub

    Protected Overrides Function Update() As Boolean

        JigCir.Radius = JigRad
        ' Shown with three decimals, so 2.5 displays as 2.500.
        BricscadApp.SetSystemVariable("MODEMACRO", JigCir.Radius.ToString("0.000"))

        Return True

    End Function

    Protected Overrides Function Sampler(JigPmt As BricscadEd.JigPrompts) As BricscadEd.SamplerStatus

        Dim JigDisPmtOpt As New BricscadEd.JigPromptDistanceOptions(vbLf & "DS> Radius:")
        JigDisPmtOpt.BasePoint = JigCen
        JigDisPmtOpt.UseBasePoint = True
        ' The prompt rejects zero and negative distances, so Update receives only positive radii.
        JigDisPmtOpt.UserInputControls = (BricscadEd.UserInputControls.NoZeroResponseAccepted Or
                                          BricscadEd.UserInputControls.NoNegativeResponseAccepted)

        Dim JigDisPmtRes As BricscadEd.PromptDoubleResult = JigPmt.AcquireDistance(JigDisPmtOpt)

        If JigDisPmtRes.Status = BricscadEd.PromptStatus.OK Then
            If JigDisPmtRes.Value = JigRad Then
                ' Reporting NoChange lets the editor skip Update and the redraw.
                Return BricscadEd.SamplerStatus.NoChange
            Else
                JigRad = JigDisPmtRes.Value
                Return BricscadEd.SamplerStatus.OK
            End If
        Else
            ' Any non-OK status, such as Escape, cancels the whole jig.
            Return BricscadEd.SamplerStatus.Cancel
        End If

    End Function
End Class
