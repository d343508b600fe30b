' GenTypeDef.vb
Imports System.Math
Imports System.Windows.Forms
Imports Teigha
Imports Teigha.Geometry
Imports DotNetSupp

''' <summary>
''' Defines plain-data structures that describe drawing entities and layers, built around PointXYZ,
''' a point type that does not depend on the CAD geometry library. Overloaded converters move points
''' between PointXYZ and Teigha Point2d and Point3d, one at a time, as lists or as arrays. STR2PNT
''' turns a typed coordinate string into a PointXYZ. The structures carry no behavior: callers fill
''' and read their fields, and the converters bridge them to the CAD API.
''' </summary>
Public Module GenTypeDef

    ''' <summary>
    ''' The values are numbered from zero in declaration order: PolyLw is 0 and Poly3d is 3.
    ''' </summary>
    Public Enum PlineType As Int32
        PolyLw
        PolyFt
        Poly2d
        Poly3d
    End Enum

    ''' <summary>
    ''' Has plain public fields and no validation, so a declared but unconstructed PointXYZ is
    ''' (0,0,0).
    ''' </summary>
    Public Structure PointXYZ
        Public X As Double
        Public Y As Double
        Public Z As Double
        ''' <summary>
        ''' The two-value constructor gives a point on the XY plane with Z forced to 0.
        ''' </summary>
        Public Sub New(ByVal XV As Double, ByVal YV As Double)
            X = XV : Y = YV : Z = 0
        End Sub
        Public Sub New(ByVal XV As Double, ByVal YV As Double, ByVal ZV As Double)
            X = XV : Y = YV : Z = ZV
        End Sub
    End Structure

    ''' <summary>
    ''' The result starts at (0,0,0), and any coordinate not parsed stays zero. For example,
    ''' "(1.5,2,3)" gives X=1.5, Y=2, Z=3, while "  ( 4   5 ) " reduces to "4 5" and gives X=4, Y=5,
    ''' Z=0.
    ''' </summary>
    Function STR2PNT(ByVal PntStr As String) As PointXYZ
        Dim CnvPnt As New PointXYZ
        PntStr = PntStr.Trim
        PntStr = PntStr.Replace("(", "")
        PntStr = PntStr.Replace(")", "").Trim
        ' Runs of spaces are collapsed to single spaces so that splitting on a space yields no
        ' empty entries between numbers.
        Do Until PntStr.Contains("  ") = False
            PntStr = PntStr.Replace("  ", " ")
        Loop
        Dim Sep As String = ""
        ' A comma takes priority: if one is present, the string is split on commas even if spaces
        ' remain around the numbers.
        If PntStr.Contains(",") Then
            Sep = ","
        ElseIf PntStr.Contains(" ") Then
            Sep = " "
        End If
        If IsValid(Sep) Then
            Dim PntArr() As String = PntStr.Split(Sep)
            CnvPnt.X = CDbl(PntArr(0))
            CnvPnt.Y = CDbl(PntArr(1))
            ' Z is read only when there are exactly three parts; with two parts, Z keeps its
            ' initial 0.
            If PntArr.Length = 3 Then CnvPnt.Z = CDbl(PntArr(2))
        End If
        Return CnvPnt
    End Function

    ''' <summary>
    ''' Each Ds...X structure is a value type with public fields. Its list and array members are
    ''' Nothing until assigned, and copying the structure copies only their references, so the
    ''' copies share the same list.
    ''' </summary>
    Public Structure DsArcX
        Public Handle As Long
        Public ArcMid As PointXYZ
        Public ClkWis As Boolean
        Public CenPnt As PointXYZ
        Public BegAng As Double
        Public BegPnt As PointXYZ
        Public EndAng As Double
        Public EndPnt As PointXYZ
        Public Radius As Double
        Public Layer As String
        Public Color As Int32
        Public Linetype As String
        Public Lineweight As Single
        Public Thickness As Double
        ''' <summary>
        ''' XdaLst is a list of strings that the caller must create before adding to it.
        ''' </summary>
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' A circle record keeps only a center and a radius, with no angles or end points as in DsArcX.
    ''' </summary>
    Public Structure DsCircleX
        Public Handle As Long
        Public CenPnt As PointXYZ
        Public Radius As Double
        Public Layer As String
        Public Color As Int32
        Public Linetype As String
        Public Lineweight As Single
        Public Thickness As Double
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' A face record holds four corner points but no linetype, lineweight or thickness.
    ''' </summary>
    Public Structure DsFaceX
        Public Handle As Long
        Public CorPt1 As PointXYZ
        Public CorPt2 As PointXYZ
        Public CorPt3 As PointXYZ
        Public CorPt4 As PointXYZ
        Public Layer As String
        Public Color As Int32
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' Boundaries are kept as handle lists and as point-loop lists, separately for outer and inner
    ''' loops; each inner List of PointXYZ is one loop.
    ''' </summary>
    Public Structure DsHatchX
        Public Handle As Long
        Public BndPts() As PointXYZ
        Public BndRetain As Boolean
        Public Layer As String
        Public Color As Int32
        Public Elevation As Double
        Public HpName As String
        Public HpScale As Single
        Public HpAngle As Double
        Public HpDouble As Boolean
        Public HndOut As List(Of Long)
        Public HndInn As List(Of Long)
        Public PtsOut As List(Of List(Of PointXYZ))
        Public PtsInn As List(Of List(Of PointXYZ))
        Public UseAssoc As Boolean
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' The image record keeps both the scalar size fields and an optional BndPts array.
    ''' </summary>
    Public Structure DsImageX
        Public Handle As Long
        Public ImgFil As String
        Public InsPnt As PointXYZ
        Public Height As Double
        Public Width As Double
        Public Scale As Double
        Public Rotate As Double
        Public Layer As String
        Public Color As Int32
        Public UseTrn As Boolean
        Public BndPts() As PointXYZ
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' Scale is stored as a PointXYZ so each axis can carry its own factor.
    ''' </summary>
    Public Structure DsInsertX
        Public Handle As Long
        Public BlkNam As String
        Public AnoNam As String
        Public InsPnt As PointXYZ
        Public Layer As String
        Public Color As Int32
        Public Scale As PointXYZ
        Public Rotate As Double
        Public HasAtt As Boolean
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' Unlike the entity records, a layer record has no Handle or XdaLst; it is identified by Name.
    ''' </summary>
    Public Structure DsLayerX
        Public Name As String
        Public Color As Int32
        Public ColorName As String
        Public Description As String
        Public IsFrozen As Boolean
        Public IsLocked As Boolean
        Public IsOff As Boolean
        Public IsPlottable As Boolean
        Public IsUsed As Boolean
        Public Linetype As String
        Public Lineweight As Single
        Public PlotStyle As String
        Public Transparency As Int16
    End Structure

    ''' <summary>
    ''' A line record is defined by its two end points plus the display properties.
    ''' </summary>
    Public Structure DsLineX
        Public Handle As Long
        Public BegPnt As PointXYZ
        Public EndPnt As PointXYZ
        Public Layer As String
        Public Color As Int32
        Public Linetype As String
        Public Lineweight As Single
        Public Thickness As Double
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' The mtext record keeps Prefix separate from Text, plus box size and line count fields.
    ''' </summary>
    Public Structure DsMtextX
        Public Handle As Long
        Public InsPnt As PointXYZ
        Public Attach As Int16
        Public Prefix As String
        Public Text As String
        Public Layer As String
        Public Color As Int32
        Public Height As Double
        Public Width As Double
        Public Rotation As Double
        Public Style As String
        Public Strikethru As Boolean
        Public BoxHgt As Double
        Public BoxWid As Double
        Public NumLin As Int16
        Public XdaLst As List(Of String)
    End Structure

    Public Structure DsPointX
        Public Handle As Long
        Public NodPnt As PointXYZ
        Public Layer As String
        Public Color As Int32
        Public Thickness As Double
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' The per-vertex arrays are parallel to VtxPts by index. Type is a Byte, while PlineType is
    ''' Int32-based; its values 0 to 3 fit in a Byte.
    ''' </summary>
    Public Structure DsPolylineX
        Public Handle As Long
        Public VtxPts() As PointXYZ
        Public HorBul() As Double
        Public VerBul() As Double
        Public WidBeg() As Double
        Public WidEnd() As Double
        Public Closed As Boolean
        Public Layer As String
        Public Color As Int32
        Public Linetype As String
        Public LtypeGen As Boolean
        Public Thickness As Double
        Public Width As Double
        Public Type As Byte
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' A spline record stores only vertex points and Closed, with no knots or weights.
    ''' </summary>
    Public Structure DsSplineX
        Public Handle As Long
        Public VtxPts() As PointXYZ
        Public Closed As Boolean
        Public Layer As String
        Public Color As Int32
        Public Linetype As String
        Public Width As Double
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' The text record keeps both an insertion point and an alignment point, with separate
    ''' horizontal and vertical mode fields.
    ''' </summary>
    Public Structure DsTextX
        Public Handle As Long
        Public InsPnt As PointXYZ
        Public AliPnt As PointXYZ
        Public Attach As Int16
        Public Text As String
        Public Layer As String
        Public Color As Int32
        Public Height As Double
        Public HorMod As Int16
        Public Width As Double
        Public Rotation As Double
        Public Style As String
        Public VerMod As Int16
        Public XdaLst As List(Of String)
    End Structure

    ''' <summary>
    ''' Copies X, Y and Z field by field, so no precision is lost in either direction with XYZ2P3D.
    ''' </summary>
    Public Function P3D2XYZ(ByVal OldPnt As Point3d) As PointXYZ
        Dim NewPnt As PointXYZ
        NewPnt.X = OldPnt.X : NewPnt.Y = OldPnt.Y : NewPnt.Z = OldPnt.Z
        Return NewPnt
    End Function

    ''' <summary>
    ''' Returns a new list in the same order; an empty input gives an empty list.
    ''' </summary>
    Public Function P3D2XYZ(ByVal OldPts As List(Of Point3d)) As List(Of PointXYZ)
        Dim NewPts As New List(Of PointXYZ)
        For Each OldPnt As Point3d In OldPts
            Dim NewPnt As PointXYZ
            NewPnt.X = OldPnt.X : NewPnt.Y = OldPnt.Y : NewPnt.Z = OldPnt.Z
            NewPts.Add(NewPnt)
        Next
        Return NewPts
    End Function

    ''' <summary>
    ''' Collects into a list and then converts it to an array, so the result is a new array of the
    ''' same length and order.
    ''' </summary>
    Public Function P3D2XYZ(ByVal OldPts() As Point3d) As PointXYZ()
        Dim NewPts As New List(Of PointXYZ)
        For Each OldPnt As Point3d In OldPts
            Dim NewPnt As PointXYZ
            NewPnt.X = OldPnt.X : NewPnt.Y = OldPnt.Y : NewPnt.Z = OldPnt.Z
            NewPts.Add(NewPnt)
        Next
        Return NewPts.ToArray
    End Function

    ''' <summary>
    ''' Drops Z, so converting back through PointXYZ yields Z=0.
    ''' </summary>
    Public Function XYZ2P2D(ByVal CnvPnt As PointXYZ) As Point2d
        Return New Point2d(CnvPnt.X, CnvPnt.Y)
    End Function

    Public Function XYZ2P3D(ByVal OldPnt As PointXYZ) As Point3d
        Return New Point3d(OldPnt.X, OldPnt.Y, OldPnt.Z)
    End Function

    ''' <summary>
    ''' Builds each Point3d through its constructor, preserving input order.
    ''' </summary>
    Public Function XYZ2P3D(ByVal OldPts As List(Of PointXYZ)) As List(Of Point3d)
        Dim NewPts As New List(Of Point3d)
        For Each OldPnt As PointXYZ In OldPts
            NewPts.Add(New Point3d(OldPnt.X, OldPnt.Y, OldPnt.Z))
        Next
        Return NewPts
    End Function

    Public Function XYZ2P3D(ByVal OldPts() As PointXYZ) As Point3d()
        Dim NewPts As New List(Of Point3d)
        For Each OldPnt As PointXYZ In OldPts
            NewPts.Add(New Point3d(OldPnt.X, OldPnt.Y, OldPnt.Z))
        Next
        Return NewPts.ToArray
    End Function

    ''' <summary>
    ''' Gives the same result as the list overload of P3D2XYZ but goes through the three-value
    ''' PointXYZ constructor.
    ''' </summary>
    Public Function ToPointXYZ(ByVal OldPts As List(Of Point3d)) As List(Of PointXYZ)
        Dim NewPts As New List(Of PointXYZ)
        For Each OldPnt As Point3d In OldPts
            NewPts.Add(New PointXYZ(OldPnt.X, OldPnt.Y, OldPnt.Z))
        Next
        Return NewPts
    End Function

End Module
