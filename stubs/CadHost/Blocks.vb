' The CAD host stand-in (not the real host): the members that the plug-in's block and attribute
' files (Blk*, Att*, BlockRedefine) call, doing their work on the stand-in's in-memory drawing.
' Dynamic blocks, plainly (no parametric engine): a definition can be marked dynamic, and a reference
' that stands on an anonymous *U block (its current geometry) names its dynamic definition and keeps
' its named properties with their values; all of it is saved in the drawing file.
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices

Namespace Teigha.DatabaseServices

  Partial Public MustInherit Class Entity
    ''' <summary>The entity's own coordinate system; the stand-in's entities lie in the world's plane, so it is the identity.</summary>
    Public Overridable ReadOnly Property Ecs As Matrix3d
      Get
        Return Matrix3d.Identity
      End Get
    End Property

    ''' <summary>Lists the entity's common properties on the command line, as the host's LIST does.</summary>
    Public Sub List()
      Dim ed = Application.DocumentManager.MdiActiveDocument.Editor
      ed.WriteMessage(vbLf & "  " & DxfName & "  Layer: " & Layer & "  Handle = " & Handle.ToString)
      ed.WriteMessage(vbLf & "  Color: " & Color.ColorIndex & "  Linetype: " & Linetype)
      Try
        Dim e As Extents3d = GeometricExtents
        ed.WriteMessage(vbLf & "  Extents: " & e.MinPoint.ToString & " - " & e.MaxPoint.ToString)
      Catch ex As Teigha.Runtime.Exception
      End Try
    End Sub
  End Class

  Partial Public Class BlockReference
    ''' <summary>The dynamic definition that the reference stands for (on its anonymous *U block, or its own block); Null when it is not dynamic.</summary>
    Friend _DynBlock As ObjectId
    Friend _DynProps As New List(Of DynamicBlockReferenceProperty)
    Public ReadOnly Property IsDynamicBlock As Boolean
      Get
        Return Not _DynBlock.IsNull
      End Get
    End Property
    ''' <summary>The dynamic definition; the reference's own block when it is not dynamic.</summary>
    Public Property DynamicBlockTableRecord As ObjectId
      Get
        Return If(_DynBlock.IsNull, BlockTableRecord, _DynBlock)
      End Get
      Set(value As ObjectId)
        _DynBlock = value
      End Set
    End Property
    ''' <summary>The reference's dynamic properties (name and value), kept with it.</summary>
    Public ReadOnly Property DynamicBlockReferencePropertyCollection As DynamicBlockReferencePropertyCollection
      Get
        Return New DynamicBlockReferencePropertyCollection(_DynProps)
      End Get
    End Property
    ''' <summary>Makes a dynamic reference static: it keeps its block (its current geometry) and no longer refers to its dynamic definition; one that is not dynamic throws.</summary>
    Public Sub ConvertToStaticBlock()
      If Not IsDynamicBlock Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotApplicable)
      _DynBlock = ObjectId.Null : _DynProps.Clear()
    End Sub
  End Class

  Partial Public Class DynamicBlockReferenceProperty
    Public Property PropertyName As String = ""
    Public Property Value As Object
  End Class

  Partial Public Class DynamicBlockReferencePropertyCollection
    Inherits System.Collections.ObjectModel.Collection(Of DynamicBlockReferenceProperty)
    Friend Sub New(list As List(Of DynamicBlockReferenceProperty))
      MyBase.New(list)
    End Sub
  End Class

  Partial Public Class BlockTableRecord
    ''' <summary>Marks a dynamic (parametric) definition; the stand-in keeps the mark only.</summary>
    Public Property IsDynamicBlock As Boolean
  End Class

  Partial Public Class AttributeReference
    ''' <summary>A multiline attribute keeps its text as multiline text; the stand-in's attributes are single-line unless one is given.</summary>
    Private _MText As MText
    Public ReadOnly Property IsMTextAttribute As Boolean
      Get
        Return _MText IsNot Nothing
      End Get
    End Property
    Public Property MTextAttribute As MText
      Get
        Dim m As New MText With {.Location = Position, .TextHeight = Height, .Rotation = Rotation, .Contents = TextString}
        If _MText IsNot Nothing Then m.Width = _MText.Width
        Return m
      End Get
      Set(value As MText)
        _MText = value
        TextString = value.Contents
      End Set
    End Property
    ''' <summary>Places the text's start point from its alignment point (text that is not left and base aligned).</summary>
    Public Sub AdjustAlignment(db As Database)
      If IsDefaultAlignment Then Exit Sub
      Dim w As Double = Height * WidthFactor * TextString.Length
      Dim dx As Double = 0, dy As Double = 0
      Select Case HorizontalMode
        Case TextHorizontalMode.TextCenter, TextHorizontalMode.TextMid : dx = -w / 2
        Case TextHorizontalMode.TextRight : dx = -w
      End Select
      If HorizontalMode = TextHorizontalMode.TextMid OrElse VerticalMode = TextVerticalMode.TextVerticalMid Then dy = -Height / 2
      If VerticalMode = TextVerticalMode.TextTop Then dy = -Height
      Dim off As New Vector3d(dx * Math.Cos(Rotation) - dy * Math.Sin(Rotation), dx * Math.Sin(Rotation) + dy * Math.Cos(Rotation), 0)
      Position = AlignmentPoint + off
    End Sub
  End Class

  Partial Public Class AttributeDefinition
    ''' <summary>A multiline definition keeps its text as multiline text (made by UpdateMTextAttributeDefinition).</summary>
    Private _MText As MText
    Public Property IsMTextAttributeDefinition As Boolean
    ''' <summary>Makes the multiline text of the definition from its text, place and height (a multiline definition only).</summary>
    Public Sub UpdateMTextAttributeDefinition()
      If Not IsMTextAttributeDefinition Then Exit Sub
      Dim w As Double = If(_MText Is Nothing, 0, _MText.Width)
      _MText = New MText With {.Location = Position, .TextHeight = Height, .Rotation = Rotation, .Contents = TextString, .Width = w}
    End Sub
    ''' <summary>A copy of the multiline text, as the host gives; a change is kept only when set back.</summary>
    Public Property MTextAttributeDefinition As MText
      Get
        If _MText Is Nothing Then _MText = New MText With {.Location = Position, .TextHeight = Height, .Rotation = Rotation, .Contents = TextString}
        Return CType(_MText.Clone, MText)
      End Get
      Set(value As MText)
        _MText = value
      End Set
    End Property
  End Class

  Partial Public MustInherit Class DBObject
    ''' <summary>A copy that is in no drawing (the stand-in copies entities).</summary>
    Public Function Clone() As Object
      If TypeOf Me Is Entity Then Return CType(Me, Entity).GetTransformedCopy(Matrix3d.Identity)
      Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotApplicable)
    End Function
  End Class

  Public Enum BlockScaling
    Any = 0
    Uniform = 1
  End Enum

  Partial Public Class BlockTableRecord
    ''' <summary>The units the block's contents are drawn in.</summary>
    Public Property Units As UnitsValue = UnitsValue.Undefined
    Public Property BlockScaling As BlockScaling = BlockScaling.Any
    ''' <summary>The block's preview image; the stand-in makes none, so it is Nothing until one is set.</summary>
    Public Property PreviewIcon As System.Drawing.Bitmap
  End Class

  Partial Public Class Database
    ''' <summary>The layer "0", which every drawing has.</summary>
    Public ReadOnly Property LayerZero As ObjectId
      Get
        Return CType(RawObject(LayerTableId), LayerTable)("0")
      End Get
    End Property
  End Class

End Namespace

Namespace Bricscad.ApplicationServices
  Partial Public Class Document
    ''' <summary>Raised when the editor's implied (pick-first) selection is set.</summary>
    Public Event ImpliedSelectionChanged As EventHandler
    Friend Sub OnImpliedSelectionChanged()
      RaiseEvent ImpliedSelectionChanged(Me, EventArgs.Empty)
    End Sub
  End Class
End Namespace

Namespace Bricscad.EditorInput

  Partial Public Class PromptNestedEntityResult
    ''' <summary>
    ''' The block references that hold the picked entity, innermost first: none for an entity of a
    ''' layout; for an entity of a block, the reference of that block in the current space whose
    ''' extents hold the picked point (else the first one).
    ''' </summary>
    Public Function GetContainers() As ObjectId()
      Dim r As New List(Of ObjectId)
      If ObjectId.IsNull Then Return r.ToArray
      Dim db As Database = ObjectId.Database
      Dim own As BlockTableRecord = TryCast(db.RawObject(ObjectId.Slot.Obj.OwnerId), BlockTableRecord)
      If own Is Nothing OrElse own.IsLayout Then Return r.ToArray
      Dim first As ObjectId = ObjectId.Null
      For Each id As ObjectId In CType(db.RawObject(db.CurrentSpaceId), BlockTableRecord)
        Dim br As BlockReference = TryCast(id.Slot.Obj, BlockReference)
        If br Is Nothing OrElse br.BlockTableRecord <> own.ObjectId Then Continue For
        If first.IsNull Then first = id
        Try
          Dim e As Extents3d = br.GeometricExtents
          If PickedPoint.X >= e.MinPoint.X AndAlso PickedPoint.X <= e.MaxPoint.X AndAlso PickedPoint.Y >= e.MinPoint.Y AndAlso PickedPoint.Y <= e.MaxPoint.Y Then
            first = id : Exit For
          End If
        Catch ex As Teigha.Runtime.Exception
        End Try
      Next
      If Not first.IsNull Then r.Add(first)
      Return r.ToArray
    End Function
  End Class

End Namespace
