' Stand-in for the CAD host's command line (Bricscad.EditorInput): each prompt and message is
' written to standard output, each prompt is answered by the next line of standard input:
'   a point "x,y[,z]", a number, a keyword, a text, an entity or a selection as handles ("2A 2B"),
'   an empty line = Enter (PromptStatus.None or the default), "*cancel*" = Esc (PromptStatus.Cancel).
' End of input answers Cancel. Console.In/Out are read each time, so Console.SetIn/SetOut feed it.
Imports System.Globalization
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices

Namespace Bricscad.EditorInput

  Public Enum PromptStatus
    [Error] = -5001
    Cancel = -5002
    None = 5000
    OK = 5100
    Modeless = 5027
    Keyword = -5005
    Other = -5010
    RejectedInput = -5008
  End Enum

  Partial Public Class Keyword
    Public Property GlobalName As String
    Public Property LocalName As String
    Public Property DisplayName As String
    Public Property Enabled As Boolean = True
    Public Property Visible As Boolean = True
  End Class

  Partial Public Class KeywordCollection
    Implements IEnumerable(Of Keyword)
    Private ReadOnly _items As New List(Of Keyword)
    Public Property [Default] As String = ""
    Public Sub Add(globalAndLocalName As String)
      Add(globalAndLocalName, globalAndLocalName, globalAndLocalName)
    End Sub
    Public Sub Add(globalName As String, localName As String)
      Add(globalName, localName, localName)
    End Sub
    Public Sub Add(globalName As String, localName As String, displayName As String)
      Add(globalName, localName, displayName, True, True)
    End Sub
    Public Sub Add(globalName As String, localName As String, displayName As String, visible As Boolean, enabled As Boolean)
      _items.Add(New Keyword With {.GlobalName = globalName, .LocalName = localName, .DisplayName = displayName, .Visible = visible, .Enabled = enabled})
    End Sub
    Public Sub Clear()
      _items.Clear()
    End Sub
    Public ReadOnly Property Count As Integer
      Get
        Return _items.Count
      End Get
    End Property
    Default Public ReadOnly Property Item(index As Integer) As Keyword
      Get
        Return _items(index)
      End Get
    End Property
    ''' <summary>The keyword that the answer names: whole name first, then the only one it begins.</summary>
    Friend Function Match(answer As String) As Keyword
      Dim live As List(Of Keyword) = _items.Where(Function(k) k.Enabled).ToList
      Dim exact As Keyword = live.FirstOrDefault(Function(k) String.Equals(k.LocalName, answer, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(k.GlobalName, answer.TrimStart("_"c), StringComparison.OrdinalIgnoreCase))
      If exact IsNot Nothing Then Return exact
      Dim starts As List(Of Keyword) = live.Where(Function(k) k.LocalName.StartsWith(answer, StringComparison.OrdinalIgnoreCase)).ToList
      Return If(starts.Count = 1, starts(0), Nothing)
    End Function
    Friend Function Display() As String
      Return "[" & String.Join("/", _items.Where(Function(k) k.Visible).Select(Function(k) k.DisplayName)) & "]"
    End Function
    Public Function GetEnumerator() As IEnumerator(Of Keyword) Implements IEnumerable(Of Keyword).GetEnumerator
      Return _items.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Partial Public MustInherit Class PromptOptions
    Public Property Message As String = ""
    Public Property AppendKeywordsToMessage As Boolean = True
    Public ReadOnly Property Keywords As New KeywordCollection
    Protected Sub New(message As String)
      Me.Message = message
    End Sub
    Public Sub SetMessageAndKeywords(messageAndKeywords As String, globalKeywords As String)
      Dim i As Integer = messageAndKeywords.IndexOf("["c)
      Message = If(i >= 0, messageAndKeywords.Substring(0, i), messageAndKeywords)
      For Each k As String In globalKeywords.Split(" "c)
        If k <> "" Then Keywords.Add(k)
      Next
    End Sub
    ''' <summary>The prompt line: the message, the keywords and the default as the host shows them.</summary>
    Friend Overridable Function PromptText() As String
      Dim s As String = Message
      If AppendKeywordsToMessage AndAlso Keywords.Count > 0 Then s = s.TrimEnd(":"c, " "c) & " " & Keywords.Display
      Dim d As String = DefaultText()
      If d IsNot Nothing Then s = s.TrimEnd(":"c, " "c) & " <" & d & ">"
      If Not s.TrimEnd.EndsWith(":") Then s = s.TrimEnd & ":"
      Return s & " "
    End Function
    Friend Overridable Function DefaultText() As String
      Return Nothing
    End Function
  End Class

  Partial Public Class PromptResult
    Public ReadOnly Property Status As PromptStatus
    Public ReadOnly Property StringResult As String
    Friend Sub New(status As PromptStatus, text As String)
      Me.Status = status : StringResult = text
    End Sub
  End Class

  Partial Public Class PromptPointOptions
    Inherits PromptOptions
    Public Property AllowNone As Boolean
    Public Property UseBasePoint As Boolean
    Public Property BasePoint As Point3d
    Public Property UseDashedLine As Boolean
    Public Property AllowArbitraryInput As Boolean
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
    Public Sub New(messageAndKeywords As String, globalKeywords As String)
      MyBase.New("")
      SetMessageAndKeywords(messageAndKeywords, globalKeywords)
    End Sub
  End Class
  Partial Public Class PromptCornerOptions
    Inherits PromptPointOptions
    Public Sub New(message As String, basePoint As Point3d)
      MyBase.New(message)
      Me.BasePoint = basePoint : UseBasePoint = True
    End Sub
  End Class
  Partial Public Class PromptPointResult
    Inherits PromptResult
    Public ReadOnly Property Value As Point3d
    Friend Sub New(status As PromptStatus, text As String, value As Point3d)
      MyBase.New(status, text)
      Me.Value = value
    End Sub
  End Class

  Partial Public Class PromptNumericalOptions
    Inherits PromptOptions
    Public Property AllowNone As Boolean
    Public Property AllowZero As Boolean = True
    Public Property AllowNegative As Boolean = True
    Public Property AllowArbitraryInput As Boolean
    Public Property UseDefaultValue As Boolean
    Protected Sub New(message As String)
      MyBase.New(message)
    End Sub
  End Class

  Partial Public Class PromptDoubleOptions
    Inherits PromptNumericalOptions
    Private _default As Double
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
    Public Sub New(messageAndKeywords As String, globalKeywords As String)
      MyBase.New("")
      SetMessageAndKeywords(messageAndKeywords, globalKeywords)
    End Sub
    ''' <summary>Setting a default makes Enter answer it.</summary>
    Public Property DefaultValue As Double
      Get
        Return _default
      End Get
      Set(value As Double)
        _default = value : UseDefaultValue = True
      End Set
    End Property
    Friend Overrides Function DefaultText() As String
      If Not UseDefaultValue Then Return Nothing
      Return _default.ToString("0.0000", CultureInfo.InvariantCulture)
    End Function
  End Class
  Partial Public Class PromptDistanceOptions
    Inherits PromptDoubleOptions
    Public Property UseBasePoint As Boolean
    Public Property BasePoint As Point3d
    Public Property Only2d As Boolean
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
  End Class
  Partial Public Class PromptAngleOptions
    Inherits PromptDoubleOptions
    Public Property UseBasePoint As Boolean
    Public Property BasePoint As Point3d
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
  End Class
  Partial Public Class PromptDoubleResult
    Inherits PromptResult
    Public ReadOnly Property Value As Double
    Friend Sub New(status As PromptStatus, text As String, value As Double)
      MyBase.New(status, text)
      Me.Value = value
    End Sub
  End Class

  Partial Public Class PromptIntegerOptions
    Inherits PromptNumericalOptions
    Private _default As Integer
    Public Property LowerLimit As Integer = Integer.MinValue
    Public Property UpperLimit As Integer = Integer.MaxValue
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
    Public Property DefaultValue As Integer
      Get
        Return _default
      End Get
      Set(value As Integer)
        _default = value : UseDefaultValue = True
      End Set
    End Property
    Friend Overrides Function DefaultText() As String
      Return If(UseDefaultValue, _default.ToString(CultureInfo.InvariantCulture), Nothing)
    End Function
  End Class
  Partial Public Class PromptIntegerResult
    Inherits PromptResult
    Public ReadOnly Property Value As Integer
    Friend Sub New(status As PromptStatus, text As String, value As Integer)
      MyBase.New(status, text)
      Me.Value = value
    End Sub
  End Class

  Partial Public Class PromptKeywordOptions
    Inherits PromptOptions
    Public Property AllowNone As Boolean
    Public Property AllowArbitraryInput As Boolean
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
    Public Sub New(messageAndKeywords As String, globalKeywords As String)
      MyBase.New("")
      SetMessageAndKeywords(messageAndKeywords, globalKeywords)
    End Sub
    Friend Overrides Function DefaultText() As String
      Return If(String.IsNullOrEmpty(Keywords.Default), Nothing, Keywords.Default)
    End Function
  End Class

  Partial Public Class PromptStringOptions
    Inherits PromptOptions
    Public Property AllowSpaces As Boolean
    Public Property DefaultValue As String = ""
    Public Property UseDefaultValue As Boolean
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
    Friend Overrides Function DefaultText() As String
      Return If(UseDefaultValue, DefaultValue, Nothing)
    End Function
  End Class

  Partial Public Class PromptEntityOptions
    Inherits PromptOptions
    Friend RejectMessage As String = "Invalid selection."
    Friend Allowed As New List(Of KeyValuePair(Of Type, Boolean))
    Public Property AllowNone As Boolean
    Public Property AllowObjectOnLockedLayer As Boolean
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
    Public Sub SetRejectMessage(message As String)
      RejectMessage = message
    End Sub
    Public Sub AddAllowedClass(type As Type, match As Boolean)
      Allowed.Add(New KeyValuePair(Of Type, Boolean)(type, match))
    End Sub
  End Class
  Partial Public Class PromptEntityResult
    Inherits PromptResult
    Public ReadOnly Property ObjectId As ObjectId
    Public ReadOnly Property PickedPoint As Point3d
    Friend Sub New(status As PromptStatus, text As String, id As ObjectId, pt As Point3d)
      MyBase.New(status, text)
      ObjectId = id : PickedPoint = pt
    End Sub
  End Class

  Partial Public Class SelectedObject
    Public ReadOnly Property ObjectId As ObjectId
    Friend Sub New(id As ObjectId)
      ObjectId = id
    End Sub
  End Class

  Partial Public Class SelectionSet
    Implements IEnumerable
    Private ReadOnly _ids As List(Of ObjectId)
    Friend Sub New(ids As List(Of ObjectId))
      _ids = ids
    End Sub
    Public ReadOnly Property Count As Integer
      Get
        Return _ids.Count
      End Get
    End Property
    Default Public ReadOnly Property Item(index As Integer) As SelectedObject
      Get
        Return New SelectedObject(_ids(index))
      End Get
    End Property
    Public Function GetObjectIds() As ObjectId()
      Return _ids.ToArray
    End Function
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _ids.Select(Function(i) New SelectedObject(i)).ToList.GetEnumerator
    End Function
  End Class

  Partial Public Class PromptSelectionOptions
    Inherits PromptOptions
    Public Property MessageForAdding As String = "Select entities:"
    Public Property MessageForRemoval As String = "Remove entities:"
    Public Property SingleOnly As Boolean
    Public Property AllowDuplicates As Boolean
    Public Property RejectObjectsOnLockedLayers As Boolean
    Public Sub New()
      MyBase.New("")
    End Sub
  End Class
  Partial Public Class PromptSelectionResult
    Inherits PromptResult
    Public ReadOnly Property Value As SelectionSet
    Friend Sub New(status As PromptStatus, value As SelectionSet)
      MyBase.New(status, "")
      Me.Value = value
    End Sub
  End Class

  ''' <summary>
  ''' A filter on DXF group codes: 0 type names (comma list, * ? wildcards), 8 layer, 2 block name,
  ''' 62 colour index, 1001 application with xdata. Items are and-ed; -4 grouping is not held.
  ''' </summary>
  Partial Public Class SelectionFilter
    Private ReadOnly _values() As TypedValue
    Public Sub New(value() As TypedValue)
      _values = value
    End Sub
    Public Function GetFilter() As TypedValue()
      Return _values
    End Function
    Private Shared Function WildMatch(pattern As String, text As String) As Boolean
      For Each p As String In pattern.Split(","c)
        Dim rx As String = "^" & System.Text.RegularExpressions.Regex.Escape(p.Trim).Replace("\*", ".*").Replace("\?", ".") & "$"
        If System.Text.RegularExpressions.Regex.IsMatch(text, rx, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Return True
      Next
      Return False
    End Function
    Friend Function Accepts(ent As Entity) As Boolean
      For Each tv As TypedValue In _values
        Select Case tv.TypeCode
          Case DxfCode.Start
            If Not WildMatch(CStr(tv.Value), ent.DxfName) Then Return False
          Case DxfCode.LayerName
            If Not WildMatch(CStr(tv.Value), ent.Layer) Then Return False
          Case DxfCode.BlockName
            Dim br As BlockReference = TryCast(ent, BlockReference)
            If br Is Nothing OrElse Not WildMatch(CStr(tv.Value), br.Name) Then Return False
          Case DxfCode.Color
            If ent.ColorIndex <> CInt(tv.Value) Then Return False
          Case DxfCode.ExtendedDataRegAppName
            If Not CStr(tv.Value).Split(","c).Any(Function(a) ent.GetXDataForApplication(a.Trim) IsNot Nothing) Then Return False
          Case DxfCode.HasSubentities ' attributes follow: 1 (or True) takes block references with attributes, 0 those without
            Dim ar As BlockReference = TryCast(ent, BlockReference)
            If ar Is Nothing OrElse (ar.AttributeCollection.Count > 0) <> (Convert.ToInt32(tv.Value) = 1) Then Return False
          Case Else
            ' Any group code other than the six handled ones throws here. The host's selection
            ' filter does not throw on them: it accepts the full range of DXF group codes,
            ' including -4 operators and relational tests.
            Throw New NotSupportedException("The stand-in's selection filter does not hold DXF code " & tv.TypeCode)
        End Select
      Next
      Return True
    End Function
  End Class

  Partial Public Class InputPointContext
    Friend Picked As New List(Of FullSubentityPath)
    Public ReadOnly Property RawPoint As Point3d
    Public ReadOnly Property ComputedPoint As Point3d
    Friend Sub New(pt As Point3d)
      RawPoint = pt : ComputedPoint = pt
    End Sub
    Public Function GetPickedEntities() As FullSubentityPath()
      Return Picked.ToArray
    End Function
  End Class
  Partial Public Class PointMonitorEventArgs
    Inherits EventArgs
    Public ReadOnly Property Context As InputPointContext
    Friend ToolTip As String = ""
    Friend Sub New(ctx As InputPointContext)
      Context = ctx
    End Sub
    Public Sub AppendToolTipText(value As String)
      ToolTip &= value
    End Sub
  End Class
  Public Delegate Sub PointMonitorEventHandler(sender As Object, e As PointMonitorEventArgs)

  ''' <summary>The command line of a document.</summary>
  Partial Public Class Editor
    Private ReadOnly _doc As Document
    Public Event PointMonitor As PointMonitorEventHandler
    Friend Sub New(doc As Document)
      _doc = doc
    End Sub
    Public ReadOnly Property Document As Document
      Get
        Return _doc
      End Get
    End Property
    Public Property CurrentUserCoordinateSystem As Matrix3d = Matrix3d.Identity
    Public Sub WriteMessage(message As String, ParamArray parameter() As Object)
      Console.Out.Write(If(parameter Is Nothing OrElse parameter.Length = 0, message, String.Format(message, parameter)))
      Console.Out.Flush()
    End Sub
    Public Sub Regen()
      TempVectors.Clear()
    End Sub
    ''' <summary>
    ''' This body is empty. In the host, UpdateScreen refreshes the drawing window so that pending
    ''' graphics changes become visible.
    ''' </summary>
    Public Sub UpdateScreen()
    End Sub

    ''' <summary>Writes the prompt, reads the answer line and echoes it; Nothing at the end of input.</summary>
    Private Function Ask(prompt As String) As String
      Console.Out.Write(vbLf & prompt.TrimStart(ControlChars.Cr, ControlChars.Lf))
      Dim s As String = Console.In.ReadLine()
      Console.Out.WriteLine(If(s, "*Cancel*"))
      Console.Out.Flush()
      Return s?.Trim
    End Function
    Private Shared Function IsCancel(s As String) As Boolean
      Return s Is Nothing OrElse s.Equals("*cancel*", StringComparison.OrdinalIgnoreCase)
    End Function
    Private Shared Function TryNumber(s As String, ByRef v As Double) As Boolean
      Return Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, v)
    End Function
    Private Shared Function TryPoint(s As String, ByRef p As Point3d) As Boolean
      Try
        p = Point3d.Parse(s)
        Return True
      Catch ex As FormatException
        Return False
      End Try
    End Function

    Public Function GetPoint(message As String) As PromptPointResult
      Return GetPoint(New PromptPointOptions(message))
    End Function
    Public Function GetPoint(options As PromptPointOptions) As PromptPointResult
      Do
        Dim s As String = Ask(options.PromptText)
        If IsCancel(s) Then Return New PromptPointResult(PromptStatus.Cancel, "", Point3d.Origin)
        If s = "" Then
          If options.AllowNone Then Return New PromptPointResult(PromptStatus.None, "", Point3d.Origin)
          Continue Do
        End If
        Dim p As Point3d
        ' Only absolute coordinates are understood here. The host's command line also takes
        ' relative input such as "@dx,dy" measured from the last point. It also shows a
        ' rubber-band line from BasePoint when UseBasePoint and UseDashedLine are set, and here
        ' those options change nothing.
        If TryPoint(s, p) Then
          MonitorPoint(p)
          Return New PromptPointResult(PromptStatus.OK, "", p)
        End If
        Dim k As Keyword = options.Keywords.Match(s)
        If k IsNot Nothing Then Return New PromptPointResult(PromptStatus.Keyword, k.GlobalName, Point3d.Origin)
        If options.AllowArbitraryInput Then Return New PromptPointResult(PromptStatus.Keyword, s, Point3d.Origin)
        WriteMessage(vbLf & "Invalid point.")
      Loop
    End Function
    Public Function GetCorner(options As PromptCornerOptions) As PromptPointResult
      ' Here a corner prompt is a plain point prompt, and its base point is ignored. The host
      ' draws a rectangle from the base point to the cursor and returns the opposite corner.
      Return GetPoint(options)
    End Function

    Private Function AskNumber(options As PromptNumericalOptions, defaultValue As Double, isInteger As Boolean, ByRef status As PromptStatus, ByRef text As String, Optional ByRef usedDefault As Boolean = False) As Double
      Do
        usedDefault = False
        Dim s As String = Ask(options.PromptText)
        text = ""
        If IsCancel(s) Then status = PromptStatus.Cancel : Return 0
        If s = "" Then
          If options.UseDefaultValue Then status = PromptStatus.OK : usedDefault = True : Return defaultValue
          If options.AllowNone Then status = PromptStatus.None : Return 0
          Continue Do
        End If
        Dim v As Double
        If TryNumber(s, v) AndAlso (Not isInteger OrElse v = Math.Truncate(v)) Then
          If v = 0 AndAlso Not options.AllowZero Then WriteMessage(vbLf & "Value must be nonzero.") : Continue Do
          If v < 0 AndAlso Not options.AllowNegative Then WriteMessage(vbLf & "Value must be positive.") : Continue Do
          status = PromptStatus.OK
          Return v
        End If
        Dim k As Keyword = options.Keywords.Match(s)
        If k IsNot Nothing Then status = PromptStatus.Keyword : text = k.GlobalName : Return 0
        If options.AllowArbitraryInput Then status = PromptStatus.Keyword : text = s : Return 0
        WriteMessage(vbLf & If(isInteger, "Requires an integer value.", "Requires numeric value."))
      Loop
    End Function
    Public Function GetDouble(message As String) As PromptDoubleResult
      Return GetDouble(New PromptDoubleOptions(message))
    End Function
    Public Function GetDouble(options As PromptDoubleOptions) As PromptDoubleResult
      Dim st As PromptStatus, tx As String = ""
      Dim v As Double = AskNumber(options, options.DefaultValue, False, st, tx)
      Return New PromptDoubleResult(st, tx, v)
    End Function
    Public Function GetDistance(options As PromptDistanceOptions) As PromptDoubleResult
      ' Only a typed number is accepted here. The host's distance prompt also accepts picked
      ' points: two points, or one point measured from BasePoint when UseBasePoint is set. It
      ' returns the distance between them, in 2D when Only2d is set. Here BasePoint, UseBasePoint
      ' and Only2d are never read.
      Return GetDouble(options)
    End Function
    ''' <summary>An angle in degrees on the command line, returned in radians.</summary>
    Public Function GetAngle(options As PromptAngleOptions) As PromptDoubleResult
      ' Typed angles are always read as plain degrees and converted to radians here. The host
      ' reads them in the drawing's angle units and direction settings. It also accepts a picked
      ' point or two to define the angle, while here BasePoint and UseBasePoint are ignored.
      Dim st As PromptStatus, tx As String = "", byDefault As Boolean
      Dim v As Double = AskNumber(options, options.DefaultValue, False, st, tx, byDefault)
      If st = PromptStatus.OK AndAlso Not byDefault Then v = v * Math.PI / 180
      Return New PromptDoubleResult(st, tx, v)
    End Function
    Public Function GetInteger(message As String) As PromptIntegerResult
      Return GetInteger(New PromptIntegerOptions(message))
    End Function
    Public Function GetInteger(options As PromptIntegerOptions) As PromptIntegerResult
      Do
        Dim st As PromptStatus, tx As String = ""
        Dim v As Double = AskNumber(options, options.DefaultValue, True, st, tx)
        If st = PromptStatus.OK AndAlso (v < options.LowerLimit OrElse v > options.UpperLimit) Then
          WriteMessage(vbLf & "Value must be between " & options.LowerLimit & " and " & options.UpperLimit & ".")
          Continue Do
        End If
        Return New PromptIntegerResult(st, tx, CInt(v))
      Loop
    End Function
    Public Function GetKeywords(message As String, ParamArray globalKeywords() As String) As PromptResult
      Dim o As New PromptKeywordOptions(message)
      For Each k As String In globalKeywords
        o.Keywords.Add(k)
      Next
      Return GetKeywords(o)
    End Function
    Public Function GetKeywords(options As PromptKeywordOptions) As PromptResult
      Do
        Dim s As String = Ask(options.PromptText)
        If IsCancel(s) Then Return New PromptResult(PromptStatus.Cancel, "")
        If s = "" Then
          If options.Keywords.Default <> "" Then Return New PromptResult(PromptStatus.OK, options.Keywords.Default)
          If options.AllowNone Then Return New PromptResult(PromptStatus.None, "")
          Continue Do
        End If
        Dim k As Keyword = options.Keywords.Match(s)
        If k IsNot Nothing Then Return New PromptResult(PromptStatus.OK, k.GlobalName)
        If options.AllowArbitraryInput Then Return New PromptResult(PromptStatus.OK, s)
        WriteMessage(vbLf & "Invalid option keyword.")
      Loop
    End Function
    Public Function GetString(message As String) As PromptResult
      Return GetString(New PromptStringOptions(message))
    End Function
    ''' <summary>A text; without AllowSpaces only its first word is taken.</summary>
    Public Function GetString(options As PromptStringOptions) As PromptResult
      Console.Out.Write(vbLf & options.PromptText.TrimStart(ControlChars.Cr, ControlChars.Lf))
      Dim s As String = Console.In.ReadLine()
      Console.Out.WriteLine(If(s, "*Cancel*"))
      If IsCancel(s) Then Return New PromptResult(PromptStatus.Cancel, "")
      If s = "" AndAlso options.UseDefaultValue Then Return New PromptResult(PromptStatus.OK, options.DefaultValue)
      If Not options.AllowSpaces AndAlso s.Contains(" ") Then s = s.Substring(0, s.IndexOf(" "c))
      Return New PromptResult(PromptStatus.OK, s)
    End Function

    ''' <summary>The object of a handle in the active drawing, or Nothing.</summary>
    Private Function Resolve(hex As String) As Entity
      Dim h As Long
      If Not Long.TryParse(hex, NumberStyles.HexNumber, CultureInfo.InvariantCulture, h) Then Return Nothing
      Dim id As ObjectId
      If Not _doc.Database.TryGetObjectId(h, id) OrElse id.IsErased Then Return Nothing
      Return TryCast(id.Slot.Obj, Entity)
    End Function

    Public Function GetEntity(message As String) As PromptEntityResult
      Return GetEntity(New PromptEntityOptions(message))
    End Function
    ''' <summary>An entity by its handle, optionally followed by the picked point: "2A" or "2A 1,2".</summary>
    Public Function GetEntity(options As PromptEntityOptions) As PromptEntityResult
      Do
        Dim s As String = Ask(options.PromptText)
        If IsCancel(s) Then Return New PromptEntityResult(PromptStatus.Cancel, "", ObjectId.Null, Point3d.Origin)
        If s = "" Then
          If options.AllowNone Then Return New PromptEntityResult(PromptStatus.None, "", ObjectId.Null, Point3d.Origin)
          Continue Do
        End If
        Dim parts() As String = s.Split(New Char() {" "c}, 2, StringSplitOptions.RemoveEmptyEntries)
        Dim ent As Entity = Resolve(parts(0))
        If ent Is Nothing Then
          Dim k As Keyword = options.Keywords.Match(s)
          If k IsNot Nothing Then Return New PromptEntityResult(PromptStatus.Keyword, k.GlobalName, ObjectId.Null, Point3d.Origin)
          WriteMessage(vbLf & "Nothing selected.")
          Continue Do
        End If
        If options.Allowed.Count > 0 AndAlso Not options.Allowed.Any(Function(a) If(a.Value, ent.GetType Is a.Key, a.Key.IsAssignableFrom(ent.GetType))) Then
          WriteMessage(vbLf & options.RejectMessage)
          Continue Do
        End If
        If ent.OnLockedLayer AndAlso Not options.AllowObjectOnLockedLayer Then
          WriteMessage(vbLf & "Entity is on a locked layer.")
          Continue Do
        End If
        Dim pt As Point3d = Point3d.Origin
        If parts.Length > 1 Then TryPoint(parts(1), pt)
        Return New PromptEntityResult(PromptStatus.OK, "", ent.ObjectId, pt)
      Loop
    End Function

    Public Function GetSelection() As PromptSelectionResult
      Return GetSelection(New PromptSelectionOptions, Nothing)
    End Function
    Public Function GetSelection(filter As SelectionFilter) As PromptSelectionResult
      Return GetSelection(New PromptSelectionOptions, filter)
    End Function
    Public Function GetSelection(options As PromptSelectionOptions) As PromptSelectionResult
      Return GetSelection(options, Nothing)
    End Function
    ''' <summary>
    ''' Handles separated by spaces; those that are not in the drawing or that the filter refuses are left
    ''' out, as the host leaves them out. Nothing left gives Error.
    ''' </summary>
    Public Function GetSelection(options As PromptSelectionOptions, filter As SelectionFilter) As PromptSelectionResult
      Dim msg As String = If(options.Message <> "", options.Message, options.MessageForAdding)
      Dim s As String = Ask(msg.TrimEnd & " ")
      If IsCancel(s) Then Return New PromptSelectionResult(PromptStatus.Cancel, Nothing)
      If options.TakeKeyword(s) Then Return New PromptSelectionResult(PromptStatus.Keyword, Nothing)
      Dim ids As New List(Of ObjectId)
      Dim found As Integer = 0
      For Each part As String In s.Split(New Char() {" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
        Dim ent As Entity = Resolve(part)
        If ent Is Nothing Then Continue For
        found += 1
        If filter IsNot Nothing AndAlso Not filter.Accepts(ent) Then Continue For
        If options.RejectObjectsOnLockedLayers AndAlso ent.OnLockedLayer Then Continue For
        If Not ids.Contains(ent.ObjectId) OrElse options.AllowDuplicates Then ids.Add(ent.ObjectId)
        If options.SingleOnly Then Exit For
      Next
      WriteMessage(found & " found" & If(found > ids.Count, ", " & (found - ids.Count) & " filtered out", "") & vbLf)
      If ids.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
      Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(ids))
    End Function
    ''' <summary>Every entity of the drawing's model and paper spaces that the filter takes.</summary>
    Public Function SelectAll(filter As SelectionFilter) As PromptSelectionResult
      Dim db As Database = _doc.Database
      Dim ids As New List(Of ObjectId)
      Dim bt As BlockTable = db.RawObject(db.BlockTableId)
      For Each btrId As ObjectId In bt
        Dim btr As BlockTableRecord = db.RawObject(btrId)
        If Not btr.IsLayout Then Continue For
        For Each id As ObjectId In btr
          If filter Is Nothing OrElse filter.Accepts(CType(id.Slot.Obj, Entity)) Then ids.Add(id)
        Next
      Next
      If ids.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
      Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(ids))
    End Function
    Public Function SelectAll() As PromptSelectionResult
      Return SelectAll(Nothing)
    End Function
    Public Function SelectImplied() As PromptSelectionResult
      Dim ids As List(Of ObjectId) = _doc.Pickfirst.Where(Function(i) i.IsValid AndAlso Not i.IsErased).ToList
      If ids.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
      Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(ids))
    End Function
    Public Sub SetImpliedSelection(selectedObjects() As ObjectId)
      _doc.Pickfirst = If(selectedObjects, New ObjectId() {}).ToList
      _doc.OnImpliedSelectionChanged()
    End Sub
    Friend Function RaisePointMonitor(ctx As InputPointContext) As String
      Dim e As New PointMonitorEventArgs(ctx)
      RaiseEvent PointMonitor(Me, e)
      Return e.ToolTip
    End Function
  End Class

End Namespace
