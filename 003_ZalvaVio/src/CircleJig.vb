' Drags a circle's radius interactively in BricsCAD while showing the current radius in the status
' bar. The jig engine calls Sampler to read a distance from the fixed centre, then Update to apply
' it to the circle. The radius field carries the value from one call to the next.
Imports System.Math
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.Runtime

Class CircleJig
  Inherits EntityJig

  Private JigCir As Circle    'Entity being jigged
  Private JigRad As Double    'Radius being used
  Private JigCen As Point3d   'Circle centre point

#Region "Constructors"
  '===================================
  Public Sub New(ByVal UseCir As Circle)
    MyBase.New(UseCir)
    JigCir = UseCir         'Entity which is being jigged
    JigRad = JigCir.Radius  'Get intial radius
    JigCen = JigCir.Center  'get initial centre point
  End Sub
#End Region

#Region "Update Entity"
  '========================
  Protected Overrides Function Update() As Boolean
    JigCir.Radius = JigRad  'Set Jigged radius
    ' Shows the radius with three decimals, so 2.5 appears as "2.500".
    Application.SetSystemVariable("MODEMACRO", JigCir.Radius.ToString("0.000"))
    Return True
  End Function
#End Region

#Region "Sampling"
  '===============
  Protected Overrides Function Sampler(ByVal JigPmt As JigPrompts) As SamplerStatus
    Dim RadNumOpts As New JigPromptDistanceOptions(vbLf & "DS> Radius:")
    With RadNumOpts
      .BasePoint = JigCen     'Used to calculate distance
      .UseBasePoint = True    'Force use of base point
      ' Zero and negative distances are rejected, so the radius stays positive.
      .UserInputControls = (UserInputControls.NoZeroResponseAccepted Or
                   UserInputControls.NoNegativeResponseAccepted)
    End With

    Dim RadNumRes As PromptDoubleResult = JigPmt.AcquireDistance(RadNumOpts)

    If RadNumRes.Status = PromptStatus.OK Then
      ' An unchanged distance returns NoChange, which skips the redraw.
      If RadNumRes.Value = JigRad Then
        Return SamplerStatus.NoChange
      Else
        JigRad = RadNumRes.Value
        Return SamplerStatus.OK
      End If
    End If
    ' Any status other than OK, such as Escape, ends the jig as cancelled.
    Return SamplerStatus.Cancel
  End Function
#End Region

End Class
