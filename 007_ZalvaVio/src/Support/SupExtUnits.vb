''' <summary>
''' The drawing units (the INSUNITS codes, UnitsValue): their names and the factors between them.
''' </summary>
Public Module SupExtUnits
  ''' <summary>The lowest unit code (0, unitless).</summary>
  Public Const UnitMin As Integer = 0
  ''' <summary>The highest unit code (20, parsecs).</summary>
  Public Const UnitMax As Integer = 20

  Private ReadOnly UnitNames() As String = {"Unitless", "Inches", "Feet", "Miles", "Millimeters", "Centimeters", "Meters",
    "Kilometers", "Microinches", "Mils", "Yards", "Angstroms", "Nanometers", "Microns", "Decimeters", "Dekameters",
    "Hectometers", "Gigameters", "Astronomical Units", "Light Years", "Parsecs"}

  'Meters in one unit of each code (unitless counts as 1)
  Private ReadOnly UnitMeters() As Double = {1.0, 0.0254, 0.3048, 1609.344, 0.001, 0.01, 1.0,
    1000.0, 0.0000000254, 0.0000254, 0.9144, 0.0000000001, 0.000000001, 0.000001, 0.1, 10.0,
    100.0, 1000000000.0, 149597870700.0, 9460730472580800.0, 3.0856775814913674E+16}

  ''' <summary>Every unit code, UnitMin to UnitMax.</summary>
  Public Function UnitList() As List(Of Integer)
    Return Enumerable.Range(UnitMin, UnitMax - UnitMin + 1).ToList
  End Function

  ''' <summary>The name of a unit code ("" for a code out of range).</summary>
  Public Function UnitName(ByVal UniCod As Integer) As String
    If UniCod < UnitMin OrElse UniCod > UnitMax Then Return ""
    Return UnitNames(UniCod)
  End Function

  ''' <summary>
  ''' The factor that turns a length in the first units into the second (Inches to Feet 1/12); 1
  ''' when either is unitless or out of range.
  ''' </summary>
  Public Function UnitScale(ByVal FrmCod As Integer, ByVal ToCod As Integer) As Double
    If FrmCod <= UnitMin OrElse ToCod <= UnitMin OrElse FrmCod > UnitMax OrElse ToCod > UnitMax Then Return 1.0
    Return UnitMeters(FrmCod) / UnitMeters(ToCod)
  End Function

  ''' <summary>The unit codes by name.</summary>
  Public Enum UnitEnum
    Unitless = 0
    Inches = 1
    Feet = 2
    Miles = 3
    Millimeters = 4
    Centimeters = 5
    Meters = 6
    Kilometers = 7
    Microinches = 8
    Mils = 9
    Yards = 10
    Angstroms = 11
    Nanometers = 12
    Microns = 13
    Decimeters = 14
    Dekameters = 15
    Hectometers = 16
    Gigameters = 17
    AstronomicalUnits = 18
    LightYears = 19
    Parsecs = 20
  End Enum
End Module
