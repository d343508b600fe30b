Imports Teigha.Geometry

''' <summary>
''' A four-cornered outline in the XY plane (an annotation's box, corners in order around it) that
''' can be offset outward: each side moves out square to itself and the new corners are where the
''' moved sides meet.
''' </summary>
Public Class Quadrangle

    Private ReadOnly CnrLst As List(Of Point3d)

    Public Sub New(ByVal PntLst As List(Of Point3d))
        CnrLst = New List(Of Point3d)(PntLst.Take(4))
    End Sub

    ''' <summary>The corners, in order around the outline.</summary>
    Public ReadOnly Property Points As List(Of Point3d)
        Get
            Return New List(Of Point3d)(CnrLst)
        End Get
    End Property

    ''' <summary>The outline moved out by the distance on every side (in by a negative one).</summary>
    Public Function Offset(ByVal OfsDis As Double) As Quadrangle
        ' The sides turn counter-clockwise when the signed area is positive; outward is then to
        ' the right of each side.
        Dim SgnAre As Double = 0
        For CnrIdx As Integer = 0 To 3
            Dim P1 As Point3d = CnrLst(CnrIdx), P2 As Point3d = CnrLst((CnrIdx + 1) Mod 4)
            SgnAre += P1.X * P2.Y - P2.X * P1.Y
        Next
        Dim OutSgn As Double = If(SgnAre >= 0, 1.0, -1.0)
        Dim NewLst As New List(Of Point3d)
        For CnrIdx As Integer = 0 To 3
            ' The corner lies where the side ending at it and the side starting at it meet, once
            ' both are moved.
            Dim PrvBeg As Point3d = CnrLst((CnrIdx + 3) Mod 4), CurPnt As Point3d = CnrLst(CnrIdx), NxtEnd As Point3d = CnrLst((CnrIdx + 1) Mod 4)
            Dim PrvLen As Double = PrvBeg.DistanceTo(CurPnt), NxtLen As Double = CurPnt.DistanceTo(NxtEnd)
            Dim PrvOut As New Point2d((CurPnt.Y - PrvBeg.Y) / PrvLen * OutSgn, -(CurPnt.X - PrvBeg.X) / PrvLen * OutSgn)
            Dim NxtOut As New Point2d((NxtEnd.Y - CurPnt.Y) / NxtLen * OutSgn, -(NxtEnd.X - CurPnt.X) / NxtLen * OutSgn)
            ' Moving the corner by a along PrvOut and b along NxtOut: the corner must move OfsDis
            ' out from both sides, so the move m satisfies m.PrvOut = m.NxtOut = OfsDis.
            Dim Det As Double = PrvOut.X * NxtOut.Y - PrvOut.Y * NxtOut.X
            Dim MovX, MovY As Double
            If Math.Abs(Det) < 0.000000000001 Then
                MovX = PrvOut.X * OfsDis : MovY = PrvOut.Y * OfsDis
            Else
                MovX = OfsDis * (NxtOut.Y - PrvOut.Y) / Det
                MovY = OfsDis * (PrvOut.X - NxtOut.X) / Det
            End If
            NewLst.Add(New Point3d(CurPnt.X + MovX, CurPnt.Y + MovY, CurPnt.Z))
        Next
        Return New Quadrangle(NewLst)
    End Function

End Class
