' Plane-survey geometry helpers on PointXYZ values: bearings in degrees measured clockwise from
' +Y, distances, line/line, line/circle and circle/circle intersections, point-in-polygon tests,
' point lookups and grade interpolation. The higher-level routines build on the lower ones.
' ObjIsectTwoX combines PntIntDirDirX and PntIntRadDirX with ClockwiseX and PntIsOnLineX.
' PntInPolyX uses PntExtentsX, the return codes of PntIntDirDirX, PntEqualX and PntIsOnLineX, and
' PntOnLineX goes through AzimuthX and PntPolarX. Most routines work in plan (X and Y) and treat Z
' separately, and the module keeps no state beyond its constants.
Imports DotNetSupp.GenDouble


Public Module GenMath

#Region "Constants"


  ''' <summary>
  ''' DPi turns radians into degrees and EPi turns degrees into radians, which keeps AzimuthX and
  ''' PntPolarX in degrees; Fet2Mtr and Mtr2Fet are reciprocals of each other.
  ''' </summary>
  Public Const DPi As Double = 180.0 / Math.Pi
  Public Const EPi As Double = Math.Pi / 180.0
  Public Const Fet2Mtr As Double = 3.2808333333333333
  Public Const Mtr2Fet As Double = 0.3048006096012192

#End Region

#Region "Functions"

  ''' <summary>
  ''' Returns a plan bearing in degrees, clockwise from +Y, in [0, 360). Atan gives the angle from
  ''' +X, so subtracting it from 90 turns it into a bearing, and adding 180 when DX &lt; 0 reaches
  ''' the left half-plane. Example DX = -1, DY = 1: Atan gives -45 degrees, 90 + 45 = 135, plus 180
  ''' gives 315. Axis-aligned cases are handled separately to avoid dividing by zero, and coincident
  ''' points fall through and return 0.
  ''' </summary>
  Public Function AzimuthX(ByVal Point1 As PointXYZ,
                           ByVal Point2 As PointXYZ) As Double

    Dim WrkAzm As Double = 0.0

    Dim DX As Double = Point2.X - Point1.X
    Dim DY As Double = Point2.Y - Point1.Y

    If DY <> 0.0 AndAlso DX <> 0.0 Then
      WrkAzm = 90.0 - Math.Atan(DY / DX) * DPi
      If DX < 0.0 Then WrkAzm += 180
    ElseIf DY > 0.0 AndAlso DX = 0.0 Then
      WrkAzm = 0.0
    ElseIf DY < 0.0 AndAlso DX = 0.0 Then
      WrkAzm = 180.0
    ElseIf DY = 0.0 AndAlso DX < 0.0 Then
      WrkAzm = 270.0
    ElseIf DY = 0.0 AndAlso DX > 0.0 Then
      WrkAzm = 90.0
    End If

    Return WrkAzm

  End Function

  ''' <summary>
  ''' Sums the trapezoid area under each edge of the closed polygon; a positive total means the
  ''' vertices run clockwise with Y up. Example square (0,0),(0,1),(1,1),(1,0): only the top edge
  ''' contributes (1 - 0) * (1 + 1) / 2 = 1, so the result is True. Zero-area input returns False.
  ''' </summary>
  Public Function ClockwiseX(ByVal PntArr() As PointXYZ) As Boolean

    Dim Area As Double = 0.0
    Dim WrkPts() As PointXYZ = PntArr
    ' ReDim Preserve allocates a new array, so appending the closing vertex leaves the caller's
    ' array as it was.
    ReDim Preserve WrkPts(UBound(WrkPts) + 1)
    WrkPts(UBound(WrkPts)) = WrkPts(0)

    For Indx1 As UInteger = 0 To UBound(WrkPts) - 1
      Area += (WrkPts(Indx1 + 1).X - WrkPts(Indx1).X) * (WrkPts(Indx1 + 1).Y + WrkPts(Indx1).Y) / 2
    Next

    Return Area > 0.0

  End Function

  ''' <summary>
  ''' Plan distance by default; Use3D adds the Z difference under the square root.
  ''' </summary>
  Public Function DistanceX(ByVal Point1 As PointXYZ,
                            ByVal Point2 As PointXYZ,
                            Optional Use3D As Boolean = False) As Double

    Dim WrkDis As Double

    Dim DX As Double = Point2.X - Point1.X
    Dim DY As Double = Point2.Y - Point1.Y

    If Use3D = False Then
      WrkDis = Math.Sqrt(DY * DY + DX * DX)
    Else
      Dim DZ As Double = Point2.Z - Point1.Z
      WrkDis = Math.Sqrt(DY * DY + DX * DX + DZ * DZ)
    End If

    Return WrkDis

  End Function

  ''' <summary>
  ''' Rewrites Z of the points from BegIdx to EndIdx - 1 onto a straight grade between the two end
  ''' elevations, in proportion to cumulative plan distance along the polyline; the end points keep
  ''' their Z. Example: spacings of 10 then 30 with Z 100 and 140 at the ends give the middle point
  ''' 100 + 40 * 10 / 40 = 110. Always returns True.
  ''' </summary>
  Public Function GradeApplyX(ByRef WrkPts() As PointXYZ, BegIdx As Integer, EndIdx As Integer) As Boolean

    Dim BegZEl As Double = WrkPts(BegIdx).Z
    Dim EndZDif As Double = WrkPts(EndIdx).Z - BegZEl
    Dim LinDis As Double = 0
    For Indx1 As Short = CShort(BegIdx) To CShort(EndIdx - 1)
      LinDis += DistanceX(WrkPts(Indx1), WrkPts(Indx1 + 1), False)
    Next

    Dim SegLen As Double = 0.0

    ' SegLen grows only after the assignment, so each point gets the ratio of distance already
    ' travelled and BegIdx gets ratio 0.
    For Indx1 As Short = CShort(BegIdx) To CShort(EndIdx - 1)
      Dim DisRat As Double = SegLen / LinDis
      Dim ZDiff As Double = EndZDif * DisRat
      Dim NewZel As Double = BegZEl + ZDiff
      WrkPts(Indx1).Z = NewZel
      SegLen += DistanceX(WrkPts(Indx1), WrkPts(Indx1 + 1), False)
    Next


    Return True

  End Function

  ''' <summary>
  ''' Intersects two segments, each straight when its bulge is 0 and an arc otherwise, and returns
  ''' the distinct hits. IntVal lists which PntIntDirDirX codes count for two straight segments. Its
  ''' default 1, 3 and 4 leaves out code 2, a hit beyond either segment, and code 0, a parallel pair
  ''' or a hit only at the first segment's own ends.
  ''' </summary>
  Public Function ObjIsectTwoX(ByVal PriBeg As PointXYZ,
                               ByVal PriEnd As PointXYZ,
                               ByVal PriBul As Double,
                               ByVal SecBeg As PointXYZ,
                               ByVal SecEnd As PointXYZ,
                               ByVal SecBul As Double,
                               Optional IntVal As List(Of Integer) = Nothing) _
                             As List(Of PointXYZ)

    Dim NewPnt As PointXYZ

    ' Swapping puts the straight segment first, so the line/arc branch below covers both orders of
    ' a mixed pair.
    If PriBul <> 0.0 AndAlso SecBul = 0.0 Then
      Dim WrkPnt As PointXYZ = PriBeg
      Dim WrkEnd As PointXYZ = PriEnd
      Dim WrkBul As Double = PriBul
      PriBeg = SecBeg
      PriEnd = SecEnd
      PriBul = SecBul
      SecBeg = WrkPnt
      SecEnd = WrkEnd
      SecBul = WrkBul
    End If

    Dim PntSet As New List(Of PointXYZ)
    IntVal = CType(IIf(IntVal Is Nothing, New List(Of Integer) From {1, 3, 4}, IntVal), List(Of Integer))


    If PriBul = 0 AndAlso SecBul = 0 Then
      Dim IsecRes As Integer = PntIntDirDirX(PriBeg, PriEnd, SecBeg, SecEnd, NewPnt)
      If IntVal.Contains(IsecRes) Then
        ' A line/line hit takes its elevation from the segment with the higher mean Z,
        ' interpolated by plan distance from that segment's start. Example: Z 10 to 20 with the
        ' hit 3 of 12 units along gives 12.5. A level segment passes its Z straight on.
        Dim PriIsHighest As Boolean = (PriBeg.Z + PriEnd.Z) * 0.5 > (SecBeg.Z + SecEnd.Z) * 0.5
        Dim HighBeg As PointXYZ = CType(IIf(PriIsHighest, PriBeg, SecBeg), PointXYZ)
        Dim HighEnd As PointXYZ = CType(IIf(PriIsHighest, PriEnd, SecEnd), PointXYZ)
        If HighBeg.Z = HighEnd.Z Then
          NewPnt.Z = HighBeg.Z
        Else
          Dim DifBeg As Double = DistanceX(HighBeg, NewPnt, False)
          Dim DifEnd As Double = DistanceX(HighBeg, HighEnd, False)
          NewPnt.Z = HighBeg.Z + DifBeg / DifEnd * (HighEnd.Z - HighBeg.Z)
        End If
        ' Contains compares whole PointXYZ values, Z included, so an identical point is not added
        ' twice.
        If Not PntSet.Contains(NewPnt) Then PntSet.Add(NewPnt)
      End If

    ElseIf PriBul = 0.0 AndAlso SecBul <> 0.0 Then
      ' The arc is built from its bulge and chord length, and it is placed and intersected only
      ' when CrvSol is True; otherwise no hits are added.
      Using SecCrv As New DsCurve("BC", SecBul, DistanceX(SecBeg, SecEnd))
        If SecCrv.CrvSol Then
          SecCrv.BegPnt = SecBeg
          SecCrv.EndPnt = SecEnd
          SecCrv.SolvePoints()
          ' Candidates lie on the full line through PriBeg and PriEnd, not only between them. The
          ' radius is kept in Double here.
          Dim IsecPts As List(Of PointXYZ) = PntIntRadDirX(SecCrv.CenPnt, SecCrv.Radius, PriBeg, PriEnd)
          Dim TestPts As List(Of PointXYZ) = New List(Of PointXYZ) From {SecCrv.BegPnt, Nothing, SecCrv.EndPnt}

          For Each NewPnt In IsecPts
            TestPts(1) = NewPnt
            ' A candidate is kept only if begin, candidate and end turn the same way as the arc,
            ' which rejects points on the rest of the circle, and if it lies on the straight segment.
            If ClockwiseX(TestPts.ToArray) = SecCrv.ClkWis AndAlso
               (PntIsOnLineX(PriBeg, PriEnd, NewPnt) OrElse
                PntEqualX(NewPnt, PriBeg, False) OrElse PntEqualX(NewPnt, PriEnd, False)) Then
              ' A line/arc hit takes the elevation of the straight segment's start.
              NewPnt.Z = PriBeg.Z
              If Not PntSet.Contains(NewPnt) Then PntSet.Add(NewPnt)
            End If
          Next
        End If
      End Using

    ElseIf PriBul <> 0.0 AndAlso SecBul <> 0.0 Then
      ' Two arcs are not intersected: a message box is shown and the empty list is returned.
      MsgBox("Intersect Arc/Arc")
    End If
    Return PntSet

  End Function

  ''' <summary>
  ''' Returns the index of the first point within ChkPts(BegPos..EndPos) that matches ChkPnt within
  ''' 1e-8, or -1. With PreSrt the array must be sorted by X, ascending or descending. A binary
  ''' search on X narrows the window, then a linear scan of what is left confirms the match.
  ''' </summary>
  Public Function PntArrIndexX(ByVal ChkPnt As PointXYZ,
                               ByVal ChkPts() As PointXYZ,
                               ByVal PreSrt As Boolean,
                               ByVal ConElv As Boolean,
                               Optional BegPos As Long = -1,
                               Optional EndPos As Long = -1) As Long

    Dim RetIdx As Long = -1
    Dim BegIdx As Long = LBound(ChkPts)
    Dim EndIdx As Long = UBound(ChkPts)
    If BegPos > -1 Then BegIdx = BegPos
    If EndPos > -1 Then EndIdx = EndPos

    If PreSrt = True Then
      ' SrtDir is -1 when the first X exceeds the last (descending order) and 0 otherwise.
      ' Converting True to Long gives -1, so Xor with -1 flips the test: in ascending order a
      ' smaller middle X moves the start up, and in descending order it moves the end down.
      Dim SrtDir As Long = -CType(IIf(ChkPts(BegIdx).X > ChkPts(EndIdx).X, 1, 0), Long)
      ' If no X lies within tolerance, the result stays -1.
      RetIdx = -1
      Do
        Dim AvgPos As Long = (BegIdx + EndIdx) \ 2
        If System.Math.Abs(ChkPts(CInt(AvgPos)).X - ChkPnt.X) < 0.00000001 Then
          ' The recursive scan passes ConElv False, so it compares X and Y only. It covers the
          ' whole current window rather than AvgPos alone, because neighbouring points may share
          ' the same X.
          RetIdx = PntArrIndexX(ChkPnt, ChkPts, False, False, BegIdx, EndIdx)
          Exit Do
        ElseIf (CType(ChkPts(CInt(AvgPos)).X < ChkPnt.X, Long) Xor SrtDir) <> 0 Then
          BegIdx = AvgPos + 1
        Else
          EndIdx = AvgPos - 1
        End If
      Loop Until BegIdx > EndIdx
    Else
      For Indx As Long = BegIdx To EndIdx
        If PntEqualX(ChkPts(CInt(Indx)), ChkPnt, ConElv, 0.00000001) Then
          RetIdx = Indx
          Exit For
        End If
      Next
    End If

    Return RetIdx

  End Function

  ''' <summary>
  ''' Returns the plan corners in the order lower-left, upper-left, upper-right, lower-right, which
  ''' ClockwiseX reports as clockwise when LlcPnt really is the lower-left corner.
  ''' </summary>
  Public Function PntBoxArrayX(ByVal LlcPnt As PointXYZ,
                               ByVal UrcPnt As PointXYZ) As List(Of PointXYZ)

    Dim NewLst As List(Of PointXYZ) = New List(Of PointXYZ) From
                 {New PointXYZ(LlcPnt.X, LlcPnt.Y),
                  New PointXYZ(LlcPnt.X, UrcPnt.Y),
                  New PointXYZ(UrcPnt.X, UrcPnt.Y),
                  New PointXYZ(UrcPnt.X, LlcPnt.Y)}

    Return NewLst

  End Function

  ''' <summary>
  ''' Orders points by X, then by Y, using exact comparisons, and returns -1, 0 or 1 in the form a
  ''' Comparison(Of PointXYZ) needs for sorting.
  ''' </summary>
  Public Function PntComp2DX(ByVal PntOne As PointXYZ,
                             ByVal PntTwo As PointXYZ) As Integer

    Dim RetVal As Integer

    If PntOne.X = PntTwo.X AndAlso PntOne.Y = PntTwo.Y Then
      RetVal = 0
    ElseIf PntOne.X < PntTwo.X Then
      RetVal = -1
    ElseIf PntOne.X = PntTwo.X AndAlso PntOne.Y < PntTwo.Y Then
      RetVal = -1
    Else
      RetVal = 1
    End If

    Return RetVal

  End Function

  ''' <summary>
  ''' Returns the first point at the smallest plan distance, so ties keep the earlier point; an
  ''' empty list returns a default PointXYZ.
  ''' </summary>
  Public Function PntClosestX(ByVal ChkPnt As PointXYZ,
                              ByVal PntLst As List(Of PointXYZ)) As PointXYZ

    Dim ClsPnt As PointXYZ
    Dim ClsIdx As Double = Double.MaxValue

    For Each NewPnt As PointXYZ In PntLst
      Dim NewDis As Double = DistanceX(ChkPnt, NewPnt)
      If NewDis < ClsIdx Then
        ClsIdx = NewDis
        ClsPnt = NewPnt
      End If
    Next

    Return ClsPnt

  End Function

  ''' <summary>
  ''' Each axis is tested on its own, so the tolerance region is a square rather than a circle, and
  ''' Z counts only when ConElv is True.
  ''' </summary>
  Public Function PntEqualX(ByVal ChkPt1 As PointXYZ,
                            ByVal ChkPt2 As PointXYZ,
                            ByVal ConElv As Boolean,
                            Optional ByVal ErrDis As Double = 0.00000001) As Boolean
    '  If the Optional ErrDis is not included, the values
    '  are tested not for equality, but rather for being
    '  within DblTol (a lot less than 1 mm), which is
    '  also considered to be equal.
    Dim RtnVal As Boolean

    If Math.Abs(ChkPt1.X - ChkPt2.X) < ErrDis _
    AndAlso Math.Abs(ChkPt1.Y - ChkPt2.Y) < ErrDis Then
      If ConElv Then
        If Math.Abs(ChkPt1.Z - ChkPt2.Z) < ErrDis Then
          RtnVal = True
        End If
      Else
        RtnVal = True
      End If
    End If

    Return RtnVal

  End Function

  ''' <summary>
  ''' An empty ChkPts leaves MinPnt at Double.MaxValue and MaxPnt at Double.MinValue on every axis.
  ''' </summary>
  Public Sub PntExtentsX(ByVal ChkPts As List(Of PointXYZ),
                         ByRef MinPnt As PointXYZ,
                         ByRef MaxPnt As PointXYZ)

    MinPnt.Y = Double.MaxValue
    MaxPnt.Y = Double.MinValue
    MinPnt.X = Double.MaxValue
    MaxPnt.X = Double.MinValue
    MinPnt.Z = Double.MaxValue
    MaxPnt.Z = Double.MinValue

    For Each Pt In ChkPts
      MinPnt.X = Math.Min(MinPnt.X, Pt.X)
      MaxPnt.X = Math.Max(MaxPnt.X, Pt.X)
      MinPnt.Y = Math.Min(MinPnt.Y, Pt.Y)
      MaxPnt.Y = Math.Max(MaxPnt.Y, Pt.Y)
      MinPnt.Z = Math.Min(MinPnt.Z, Pt.Z)
      MaxPnt.Z = Math.Max(MaxPnt.Z, Pt.Z)
    Next

  End Sub

  ''' <summary>
  ''' Crosses the infinite lines through the two pairs in plan and writes X and Y to RetPnt; sol1 is
  ''' the fraction along BasPt1 to PrjPt1 and sol2 the fraction along BasPt2 to PrjPt2. Codes: 1
  ''' strictly inside both segments, 2 outside either one, 3 exactly at BasPt2, 4 exactly at PrjPt2.
  ''' Anything else returns 0, including parallel lines, which leave RetPnt untouched. Example
  ''' (0,0)-(2,2) with (0,2)-(2,0): d = -8, d1 = d2 = -4, both fractions 0.5, so the point is (1,1)
  ''' with code 1.
  ''' </summary>
  Public Function PntIntDirDirX(ByVal BasPt1 As PointXYZ,
                                ByVal PrjPt1 As PointXYZ,
                                ByVal BasPt2 As PointXYZ,
                                ByVal PrjPt2 As PointXYZ,
                                ByRef RetPnt As PointXYZ) As Integer

    Dim RtnVal As Integer = 0

    Dim x1 As Double = BasPt1.X
    Dim y1 As Double = BasPt1.Y
    Dim x2 As Double = PrjPt1.X
    Dim y2 As Double = PrjPt1.Y

    Dim x3 As Double = BasPt2.X
    Dim y3 As Double = BasPt2.Y
    Dim x4 As Double = PrjPt2.X
    Dim y4 As Double = PrjPt2.Y

    Dim d1 As Double = (y1 - y3) * (x4 - x3) - (x1 - x3) * (y4 - y3)
    Dim d2 As Double = (y1 - y3) * (x2 - x1) - (x1 - x3) * (y2 - y1)
    Dim d As Double = (x2 - x1) * (y4 - y3) - (y2 - y1) * (x4 - x3)

    If d <> 0 Then
      Dim sol1 As Double = d1 / d
      Dim sol2 As Double = d2 / d
      RetPnt.X = x1 + sol1 * (x2 - x1)
      RetPnt.Y = y1 + sol1 * (y2 - y1)

      If sol1 > 0 AndAlso sol1 < 1 AndAlso sol2 > 0 AndAlso sol2 < 1 Then
        RtnVal = 1
      ElseIf sol1 < 0.0 OrElse sol1 > 1 OrElse sol2 < 0.0 OrElse sol2 > 1 Then
        RtnVal = 2

      ElseIf RetPnt.X = BasPt2.X AndAlso RetPnt.Y = BasPt2.Y Then
        RtnVal = 3
      ElseIf RetPnt.X = PrjPt2.X AndAlso RetPnt.Y = PrjPt2.Y Then
        RtnVal = 4
      End If
    End If

    Return RtnVal

  End Function

  ''' <summary>
  ''' Intersects two circles in plan. a is the distance from BasPt1 to the chord midpoint along the
  ''' line of centres and h is half the chord, so the solutions lie h to either side. Returns False
  ''' and leaves the outputs alone when the circles are too far apart or one lies inside the other.
  ''' Example: centres (0,0) and (4,0) with radii 5 and 3 give a = 4, h = 3, and solutions (4,3) and
  ''' (4,-3). Tangent circles give h = 0 and two equal points.
  ''' </summary>
  Public Function PntIntDisDisX(ByVal BasPt1 As PointXYZ,
                                ByVal Dist1 As Double,
                                ByVal BasPt2 As PointXYZ,
                                ByVal Dist2 As Double,
                                ByRef SolPt1 As PointXYZ,
                                ByRef SolPt2 As PointXYZ) As Boolean

    Dim RtnVal As Boolean

    Dim x1 As Double = BasPt1.X
    Dim y1 As Double = BasPt1.Y
    Dim x2 As Double = BasPt2.X
    Dim y2 As Double = BasPt2.Y
    Dim d As Double = DistanceX(BasPt1, BasPt2, False)

    If d <= Dist1 + Dist2 AndAlso d >= Math.Abs(Dist1 - Dist2) Then
      Dim d1 As Double = x2 - x1
      Dim d2 As Double = y2 - y1
      Dim a As Double = (Dist1 * Dist1 - Dist2 * Dist2 + d * d) / (2 * d)

      Dim x3 As Double = x1 + d1 * a / d
      Dim y3 As Double = y1 + d2 * a / d

      Dim h As Double = Math.Sqrt(Dist1 * Dist1 - a * a)
      Dim rx As Double = -d2 * (h / d)
      Dim ry As Double = d1 * (h / d)

      SolPt1.X = x3 + rx
      SolPt1.Y = y3 + ry
      SolPt2.X = x3 - rx
      SolPt2.Y = y3 - ry
      RtnVal = True

    End If

    Return RtnVal

  End Function

  ''' <summary>
  ''' Solves |Beg + t(End - Beg) - Cen|² = r² for t, so hits may lie anywhere on the infinite line.
  ''' The + root is listed first, and Z keeps its default value. Example: centre (0,0), radius 5 and
  ''' line (-10,3) to (10,3) give b = -400, c = 84, m = 25600, t = 0.7 and 0.3, so the points are
  ''' (4,3) and (-4,3).
  ''' </summary>
  Public Function PntIntRadDirX(ByVal CenPnt As PointXYZ,
                                ByVal UseRad As Double,
                                ByVal BegPnt As PointXYZ,
                                ByVal EndPnt As PointXYZ) As List(Of PointXYZ)

    ' Normalised line coefficients
    Dim u1 As Double
    Dim u2 As Double
    Dim u3 As Double

    Dim PntLst As New List(Of PointXYZ)
    Dim IsecPnt As PointXYZ

    ' These are the coefficients, we can divide by UseRad to scale
    ' these back after resolving. We do not need A to find the nearest
    ' point, but it may be useful if you need the distance to the
    ' intersection.
    u1 = EndPnt.X - BegPnt.X
    u2 = EndPnt.Y - BegPnt.Y
    u3 = u1 * u1 + u2 * u2
    Dim b As Double = 2 * (u1 * (BegPnt.X - CenPnt.X) + u2 * (BegPnt.Y - CenPnt.Y))
    Dim c As Double = (BegPnt.X - CenPnt.X) * (BegPnt.X - CenPnt.X) + (BegPnt.Y - CenPnt.Y) * (BegPnt.Y - CenPnt.Y) - UseRad * UseRad
    ' Ends closer than about 3e-4 apart push u3 under the 1e-7 cutoff, and a negative m means the
    ' line misses the circle; either way the list comes back empty.
    Dim m As Double = b * b - 4 * u3 * c

    ' Solve the quadratic equation to get the solution(s)
    If u3 <= 0.0000001 Or m < 0 Then
      ' No solution.

    ElseIf m = 0 Then
      ' One solution.
      Dim TstPrm As Double = -b / (2 * u3)
      IsecPnt.X = BegPnt.X + TstPrm * u1
      IsecPnt.Y = BegPnt.Y + TstPrm * u2
      PntLst.Add(IsecPnt)

    Else
      ' Two inters.....
      Dim TstPrm As Double = 0
      TstPrm = (-b + Math.Sqrt(m)) / (2 * u3)
      IsecPnt.X = BegPnt.X + TstPrm * u1
      IsecPnt.Y = BegPnt.Y + TstPrm * u2
      PntLst.Add(IsecPnt)

      TstPrm = (-b - Math.Sqrt(m)) / (2 * u3)
      IsecPnt.X = BegPnt.X + TstPrm * u1
      IsecPnt.Y = BegPnt.Y + TstPrm * u2
      PntLst.Add(IsecPnt)

    End If

    Return PntLst

  End Function

  ''' <summary>
  ''' Rejects points outside the bounding box, then casts a horizontal ray from ChkPnt to 10 units
  ''' past the boundary's largest X and counts edge crossings; an odd count means inside. The first
  ''' point is always appended to close the copy, so a boundary that already repeats it gains a
  ''' zero-length edge with code 0 that adds nothing.
  ''' </summary>
  Public Function PntInPolyX(ByVal ChkPnt As PointXYZ,
                             ByVal BndLst As List(Of PointXYZ),
                             Optional ByVal CntEdg As Boolean = False) As Boolean

    Dim RtnVal As Boolean = False
    Dim PntOut As Boolean = False

    '  Exclude Points out of X, Y Bounds.....
    Dim MinBnd, MaxBnd As PointXYZ
    PntExtentsX(BndLst, MinBnd, MaxBnd)
    ' The comparisons are strict, so a point exactly on the box edge is not rejected here.
    If ChkPnt.X < MinBnd.X Then
      PntOut = True
    ElseIf ChkPnt.X > MaxBnd.X Then
      PntOut = True
    ElseIf ChkPnt.Y < MinBnd.Y Then
      PntOut = True
    ElseIf ChkPnt.Y > MaxBnd.Y Then
      PntOut = True
    End If

    If PntOut = False Then

      '  Copy Boundary List, close it, create Ray in Positive X dir.....
      Dim CopBnd As New List(Of PointXYZ)
      CopBnd.AddRange(BndLst)
      CopBnd.Add(BndLst(0))
      Dim RayDir As PointXYZ
      RayDir.Y = ChkPnt.Y
      RayDir.X = MaxBnd.X + 10.0

      '  Test for intersects.....
      Dim IntCnt As UInteger
      Dim IntChk As UInteger
      Dim IntPnt As PointXYZ
      ' Edges parallel to the ray return code 0 and are never counted, and code 2 hits lie beyond
      ' an edge or beyond the ray's end.
      For PntIdx As UInteger = 0 To CopBnd.Count - 2
        IntChk = CType(PntIntDirDirX(ChkPnt, RayDir,
                                     CopBnd(CInt(PntIdx)),
                                     CopBnd(CInt(PntIdx + 1)),
                                     IntPnt), UInteger)
        ' A hit at an edge's start (code 3) or end vertex (code 4) counts only when the edge's
        ' other vertex lies above the ray, so a vertex the ray passes through is counted once and
        ' a peak or dip vertex is counted zero or two times.
        If IntChk = 1 _
           OrElse (IntChk = 3 AndAlso CopBnd(CInt(PntIdx + 1)).Y > ChkPnt.Y) _
           OrElse (IntChk = 4 AndAlso CopBnd(CInt(PntIdx)).Y > ChkPnt.Y) Then
          IntCnt += 1
        End If
      Next

      If IntCnt Mod 2 = 1 Then
        ' Point is in.....
        RtnVal = True

      ElseIf CntEdg = True Then
        ' If Odd check equals.....
        For Each NewPnt In CopBnd
          ' With CntEdg, a boundary point counts as inside, first when it matches a vertex within
          ' 1e-8 and then when PntIsOnLineX places it on an edge with an angular fuzz of 0.01.
          If PntEqualX(ChkPnt, NewPnt, False, 0.00000001) Then
            RtnVal = True
            Exit For
          End If
        Next

        ' If Odd check point on line.....
        If RtnVal = False Then
          For PntIdx As UInteger = 0 To CopBnd.Count - 2
            If PntIsOnLineX(CopBnd(CInt(PntIdx)), CopBnd(CInt(PntIdx + 1)), ChkPnt, 0.01) Then
              RtnVal = True
              Exit For
            End If
          Next
        End If
      End If

    End If

    Return RtnVal

  End Function

  ''' <summary>
  ''' Compares every Z exactly with the second point's Z; Nothing, an empty array or a single point
  ''' counts as flat.
  ''' </summary>
  Public Function PntIsFlatX(ByVal PntLst() As PointXYZ) As Boolean

    Dim RetAns As Boolean = True
    If PntLst IsNot Nothing AndAlso PntLst.Length > 1 Then
      Dim TstPnt As Double = PntLst(1).Z
      For Indx As Long = 0 To UBound(PntLst)
        If System.Math.Abs(PntLst(CInt(Indx)).Z - TstPnt) > 0.0 Then
          RetAns = False
          Exit For
        End If
      Next
    End If

    Return RetAns

  End Function

  Public Function PntIsOnLineX(ByVal BegPnt As PointXYZ, ByVal EndPnt As PointXYZ, ByVal ChkPnt As PointXYZ, Optional ByVal AngFuz As Double = 0.01) As Boolean
    ' Assumes ChkPnt lies on a infinite lineseg(BegPnt , EndPnt)
    '  RETURNS: True if ChkPnt lies between BegPnt and EndPnt.
    '           Angular difference must be less than fuzz
    Dim RtnVal As Boolean = False

    ' Both bearings are taken from BegPnt, so a point behind BegPnt is 180 degrees off and fails,
    ' and a point beyond EndPnt fails the distance test.
    If FuzzEqual(AzimuthX(BegPnt, EndPnt), AzimuthX(BegPnt, ChkPnt), AngFuz) Then
      If DistanceX(BegPnt, ChkPnt, False) <= DistanceX(BegPnt, EndPnt, False) Then
        RtnVal = True
      End If
    End If

    Return RtnVal

  End Function


  ''' <summary>
  ''' Only NaN fails, so infinite coordinates pass.
  ''' </summary>
  Public Function PntIsValidX(ChkPnt As PointXYZ) As Boolean

    Dim RetVal As Boolean

    If Double.IsNaN(ChkPnt.X) Then
      RetVal = False
    ElseIf Double.IsNaN(ChkPnt.Y) Then
      RetVal = False
    ElseIf Double.IsNaN(ChkPnt.Z) Then
      RetVal = False
    Else
      RetVal = True
    End If

    Return RetVal

  End Function

  ''' <summary>
  ''' Returns the point HorDis along the plan direction from BegPnt to EndPnt, with Z on the
  ''' straight grade between them, extrapolated when HorDis is negative or longer than the segment.
  ''' Example: Beg (0,0,10), End (3,4,20) and HorDis 2.5 give (1.5,2) with Z = 10 + 0.5 * 10 = 15.
  ''' </summary>
  Public Function PntOnLineX(ByVal BegPnt As PointXYZ,
                             ByVal EndPnt As PointXYZ,
                             ByVal HorDis As Double) As PointXYZ

    Dim NewPnt As PointXYZ

    If PntEqualX(BegPnt, EndPnt, False, 0.00000001) = False Then
      Dim NewAzi As Double = AzimuthX(BegPnt, EndPnt)
      Dim TotDis As Double = DistanceX(BegPnt, EndPnt, False)
      NewPnt = PntPolarX(BegPnt, NewAzi, HorDis)
      Dim Ratio As Double = DistanceX(BegPnt, EndPnt, False)
      NewPnt.Z = BegPnt.Z + (HorDis / Ratio) * (EndPnt.Z - BegPnt.Z)
    Else
      ' When the ends coincide in plan, HorDis is applied vertically: upward if EndPnt is higher
      ' and downward otherwise.
      NewPnt = BegPnt
      NewPnt.Z += CType(IIf(EndPnt.Z > BegPnt.Z, HorDis, -HorDis), Double)
    End If

    Return NewPnt

  End Function

  ''' <summary>
  ''' Offsets along a bearing clockwise from +Y, so Sin gives the X offset and Cos the Y offset; Z
  ''' is copied. Azimuth 90 with distance 5 gives an offset of (5,0), up to rounding.
  ''' </summary>
  Public Function PntPolarX(ByVal BegPnt As PointXYZ,
                            ByVal UseAzi As Double,
                            ByVal UseDis As Double) As PointXYZ

    Dim EndPnt As PointXYZ

    EndPnt.Y = BegPnt.Y + UseDis * Math.Cos(UseAzi * EPi)
    EndPnt.X = BegPnt.X + UseDis * Math.Sin(UseAzi * EPi)
    EndPnt.Z = BegPnt.Z

    Return EndPnt

  End Function

  ''' <summary>
  ''' Builds "X,Y" or "X,Y,Z", with each number formatted by ToString in the current culture.
  ''' </summary>
  Public Function PntStringX(ByVal FmtPnt As PointXYZ, Optional ByVal IncElv As Boolean = True) As String

    Dim RetStg As String

    RetStg = ""
    RetStg += FmtPnt.X.ToString
    RetStg = RetStg + ","
    RetStg += FmtPnt.Y.ToString
    If IncElv = True Then
      RetStg = RetStg + ","
      RetStg += FmtPnt.Z.ToString
    End If

    Return RetStg

  End Function

  ''' <summary>
  ''' Returns 1 when ChkPnt is right of the direction BegPnt to EndPnt, -1 when it is left, 0 when
  ''' it is on the segment and 2 when it is on the line beyond either end. TmpVal is a cross
  ''' product; for example Beg (0,0), End (0,1) and Chk (1,0) give -1, so the result is 1 (right).
  ''' </summary>
  Public Function PntWhichSideX(ByVal ChkPnt As PointXYZ,
                                ByVal BegPnt As PointXYZ,
                                ByVal EndPnt As PointXYZ) As Integer

    Dim RtnVal As Integer
    Dim TmpVal As Double = (ChkPnt.Y - BegPnt.Y) _
                           * (EndPnt.X - BegPnt.X) _
                           - (EndPnt.Y - BegPnt.Y) _
                           * (ChkPnt.X - BegPnt.X)

    If TmpVal > 0.0 Then
      RtnVal = -1

    ElseIf TmpVal = 0.0 Then
      ' For a collinear point, the bearing test tells whether it lies ahead of BegPnt. Points
      ' ahead are measured from BegPnt and the others from EndPnt, so Chk (0,12) and Chk (0,-3)
      ' against (0,0)-(0,10) both return 2.
      If FuzzEqual(AzimuthX(BegPnt, EndPnt), AzimuthX(BegPnt, ChkPnt), 0.001) Then
        If DistanceX(BegPnt, ChkPnt, False) <= DistanceX(BegPnt, EndPnt, False) Then
          RtnVal = 0
        Else
          RtnVal = 2
        End If
      Else
        If DistanceX(EndPnt, ChkPnt, False) <= DistanceX(EndPnt, BegPnt, False) Then
          RtnVal = 0
        Else
          RtnVal = 2
        End If
      End If
    Else
      RtnVal = 1
    End If

    Return RtnVal

  End Function

#End Region

End Module
