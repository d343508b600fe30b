' Stand-in for the CAD host's .NET API: the event that tells of a changed
' system variable, which the display palettes (object snaps, pick list) follow.
Namespace Bricscad.ApplicationServices

  Public Class SystemVariableChangedEventArgs
    Inherits EventArgs
    Public ReadOnly Property Name As String
    Public ReadOnly Property Changed As Boolean
    Public Sub New(name As String, changed As Boolean)
      Me.Name = name
      Me.Changed = changed
    End Sub
  End Class

  Public Delegate Sub SystemVariableChangedEventHandler(sender As Object, e As SystemVariableChangedEventArgs)

  Partial Public Class Document
    ' Added when a drawing opens: the linear units (2 decimal, 4 architectural...),
    ' their precision, the last point, and the screen's display switches.
    Private ReadOnly _UnitAndDisplayVars As Boolean = Application.AddUnitAndDisplayVars()
  End Class

  Partial Public NotInheritable Class Application
    Friend Shared Function AddUnitAndDisplayVars() As Boolean
      If Not _vars.ContainsKey("LUNITS") Then _vars("LUNITS") = CShort(2)
      If Not _vars.ContainsKey("LUPREC") Then _vars("LUPREC") = CShort(4)
      If Not _vars.ContainsKey("LASTPOINT") Then _vars("LASTPOINT") = Teigha.Geometry.Point3d.Origin
      For Each Nam As String In {"DYNMODE", "NAVVCUBEDISPLAY"}
        If Not _vars.ContainsKey(Nam) Then _vars(Nam) = CShort(3)
      Next
      For Each Nam As String In {"UCSICON", "MENUBAR", "NAVBARDISPLAY", "VPCONTROL"}
        If Not _vars.ContainsKey(Nam) Then _vars(Nam) = CShort(1)
      Next
      Return True
    End Function
    Public Shared Event SystemVariableChanged As SystemVariableChangedEventHandler
    ''' <summary>Raised after SetSystemVariable has stored a value.</summary>
    Friend Shared Sub OnSystemVariableChanged(name As String)
      RaiseEvent SystemVariableChanged(Nothing, New SystemVariableChangedEventArgs(name, True))
    End Sub
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public MustInherit Class Entity
    ''' <summary>Whether the entity lies in one plane: a curve answers for itself; other entities count as planar.</summary>
    Public ReadOnly Property IsPlanar As Boolean
      Get
        If TypeOf Me Is Curve Then Return DirectCast(Me, Curve).IsPlanar
        Return True
      End Get
    End Property
  End Class

  Partial Public Class Layout
    Private _Thumbnail As System.Drawing.Bitmap
    ''' <summary>The layout's preview image; the stand-in renders none, and reading one that was never set throws, as the host does.</summary>
    Public Property Thumbnail As System.Drawing.Bitmap
      Get
        If _Thumbnail Is Nothing Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotApplicable)
        Return _Thumbnail
      End Get
      Set(value As System.Drawing.Bitmap)
        _Thumbnail = value
      End Set
    End Property
  End Class

End Namespace

Namespace Teigha.Geometry

  ''' <summary>LineSegment2d's Length (the class is not Partial in Curves.vb, so it is given here).</summary>
  Public Module LineSegment2dLength
    <System.Runtime.CompilerServices.Extension()>
    Public Function Length(ByVal Seg As LineSegment2d) As Double
      Return Seg.StartPoint.GetDistanceTo(Seg.EndPoint)
    End Function
  End Module

End Namespace

Namespace Bricscad.Runtime

  Partial Public NotInheritable Class Converter
    ''' <summary>A distance as text in the drawing's units (LUNITS) and precision (LUPREC).</summary>
    Public Shared Function DistanceToString(value As Double) As String
      Dim Fmt As Integer = CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("LUNITS"))
      Dim Prc As Integer = CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC"))
      Return DistanceToString(value, CType(Fmt, DistanceUnitFormat), Prc)
    End Function
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class PdfDefinition
    ''' <summary>Whether the definition's page can be had: the file is there and holds the page that ItemName numbers.</summary>
    Public ReadOnly Property Loaded As Boolean
      Get
        If Not IO.File.Exists(SourceFileName) Then Return False
        Dim PagNum As Integer
        If Not Integer.TryParse(ItemName, PagNum) OrElse PagNum < 1 Then Return False
        Dim Txt As String = Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(SourceFileName))
        Return Text.RegularExpressions.Regex.Matches(Txt, "/Type\s*/Page(?![s\w])").Count >= PagNum
      End Get
    End Property
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class Polyline
    ''' <summary>A lightweight polyline's DXF name (a selection filter on LWPOLYLINE takes it).</summary>
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "LWPOLYLINE"
      End Get
    End Property
  End Class

End Namespace
