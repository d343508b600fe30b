Imports Teigha.Geometry

''' <summary>
''' The arc (in plan) through three points: it begins at the first, passes the second and ends at
''' the third. PdfReader takes a path's first, middle and last point to test whether the path is an
''' arc or a circle.
''' </summary>
Public Class ExtCurveX
    Public BegPnt As Point3d = Point3d.Origin
    Public EndPnt As Point3d = Point3d.Origin
    ''' <summary>The centre; the origin when the points lie on a line (Radius stays 0).</summary>
    Public CenPnt As Point3d = Point3d.Origin
    Public Radius As Double = 0.0
    ''' <summary>The length along the arc from BegPnt through the middle point to EndPnt.</summary>
    Public ArcLen As Double = 0.0
    ''' <summary>True when the arc turns clockwise from BegPnt to EndPnt.</summary>
    Public ClkWis As Boolean = False

    Public Sub New()
    End Sub

    Public Sub New(ByVal Pn1 As Point3d, ByVal Pn2 As Point3d, ByVal Pn3 As Point3d)
        BegPnt = Pn1 : EndPnt = Pn3
        ' The centre lies where the perpendicular bisectors of P1-P2 and P2-P3 meet; Den is twice
        ' the signed area of the triangle, negative when the points turn clockwise.
        Dim Den As Double = 2.0 * (Pn1.X * (Pn2.Y - Pn3.Y) + Pn2.X * (Pn3.Y - Pn1.Y) + Pn3.X * (Pn1.Y - Pn2.Y))
        If Math.Abs(Den) < 0.000000001 Then Exit Sub
        Dim Sq1 As Double = Pn1.X ^ 2 + Pn1.Y ^ 2, Sq2 As Double = Pn2.X ^ 2 + Pn2.Y ^ 2, Sq3 As Double = Pn3.X ^ 2 + Pn3.Y ^ 2
        CenPnt = New Point3d((Sq1 * (Pn2.Y - Pn3.Y) + Sq2 * (Pn3.Y - Pn1.Y) + Sq3 * (Pn1.Y - Pn2.Y)) / Den,
                             (Sq1 * (Pn3.X - Pn2.X) + Sq2 * (Pn1.X - Pn3.X) + Sq3 * (Pn2.X - Pn1.X)) / Den,
                             (Pn1.Z + Pn2.Z + Pn3.Z) / 3.0)
        Radius = Math.Sqrt((Pn1.X - CenPnt.X) ^ 2 + (Pn1.Y - CenPnt.Y) ^ 2)
        ClkWis = Den < 0
        ' The sweep is measured in the arc's own turning sense, from the first to the last point.
        Dim BegAng As Double = Math.Atan2(Pn1.Y - CenPnt.Y, Pn1.X - CenPnt.X)
        Dim EndAng As Double = Math.Atan2(Pn3.Y - CenPnt.Y, Pn3.X - CenPnt.X)
        Dim Swp As Double = If(ClkWis, BegAng - EndAng, EndAng - BegAng)
        If Swp <= 0 Then Swp += 2 * Math.PI
        ArcLen = Radius * Swp
    End Sub
End Class
