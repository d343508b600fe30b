' Stand-in's own host machinery (namespace CadHost): the host's own commands that the plug-in sends to
' the command line (SendStringToExecute): REGENALL, -PURGE and ZOOM. A command line's words after the
' command are the answers to its prompts ("_.-PURGE _All * _No", "_.ZOOM _Extents"); the command
' events are raised around them as around the plug-in's commands. And the cursor: a point given at a
' prompt is where the cursor stops, so the editor's PointMonitor handlers see the entities there.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices

Namespace CadHost

  Partial Public NotInheritable Class Host
    Private Shared ReadOnly _hostCommands As New Dictionary(Of String, Action(Of Document, Queue(Of String)))(StringComparer.OrdinalIgnoreCase) From {
      {"REGENALL", AddressOf RegenAll}, {"PURGE", AddressOf Purge}, {"ZOOM", AddressOf Zoom}, {"INSERT", AddressOf Insert}}

    ''' <summary>Runs a command line of one of the host's own commands; False when its first word names none.</summary>
    Friend Shared Function RunHostCommand(doc As Document, line As String) As Boolean
      Dim words As New Queue(Of String)(line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
      If words.Count = 0 Then Return False
      Dim word As String = words.Dequeue
      Dim cmd As Action(Of Document, Queue(Of String)) = Nothing
      If Not _hostCommands.TryGetValue(CleanName(word), cmd) Then Return False
      Dim gname As String = word.TrimStart("_"c, "."c).ToUpperInvariant
      doc.OnCommandWillStart(gname)
      Try
        cmd(doc, words)
        doc.OnCommandEnded(gname)
      Catch ex As System.Exception
        doc.Editor.WriteMessage(vbLf & "; error: " & ex.GetType.Name & ": " & ex.Message & vbLf)
        doc.OnCommandFailed(gname)
      End Try
      Return True
    End Function

    ''' <summary>The next answer of the command line, without the "_" of a global keyword; "" when there is none.</summary>
    Private Shared Function Answer(words As Queue(Of String)) As String
      If words.Count = 0 Then Return ""
      Return words.Dequeue.TrimStart("_"c)
    End Function

    ''' <summary>REGENALL: regenerates the drawing (temporary graphics go).</summary>
    Private Shared Sub RegenAll(doc As Document, words As Queue(Of String))
      doc.Editor.Regen()
    End Sub

    ''' <summary>ZOOM Extents: the view shows the entities of the current space.</summary>
    Private Shared Sub Zoom(doc As Document, words As Queue(Of String))
      Dim opt As String = Answer(words)
      If Not opt.StartsWith("E", StringComparison.OrdinalIgnoreCase) Then
        doc.Editor.WriteMessage(vbLf & "The stand-in zooms to Extents only." & vbLf)
        Return
      End If
      doc.Editor.ZoomToExtents()
    End Sub

    ''' <summary>
    ''' -PURGE All, names matching the pattern, no verifying: erases the named blocks, layers, line types
    ''' and text styles that nothing uses (the database's Purge tells which).
    ''' </summary>
    Private Shared Sub Purge(doc As Document, words As Queue(Of String))
      Dim typ As String = Answer(words)
      Dim pattern As String = Answer(words)
      If pattern = "" Then pattern = "*"
      If Not typ.StartsWith("A", StringComparison.OrdinalIgnoreCase) Then
        doc.Editor.WriteMessage(vbLf & "The stand-in purges All only." & vbLf)
        Return
      End If
      Dim db As Database = doc.Database
      Dim cnt As Integer = 0
      Using tr As Transaction = db.TransactionManager.StartTransaction
        Dim ids As New ObjectIdCollection
        For Each tid As ObjectId In {db.BlockTableId, db.LayerTableId, db.LinetypeTableId, db.TextStyleTableId}
          For Each rid As ObjectId In CType(tr.GetObject(tid, OpenMode.ForRead), SymbolTable)
            Dim rec As SymbolTableRecord = tr.GetObject(rid, OpenMode.ForRead)
            ' Anonymous blocks stay: the stand-in does not know which dimension or table draws with one.
            If Not rec.Name.StartsWith("*") AndAlso rec.Name.ToUpperInvariant Like pattern.ToUpperInvariant Then ids.Add(rid)
          Next
        Next
        db.Purge(ids)
        For Each rid As ObjectId In ids
          Dim rec As SymbolTableRecord = tr.GetObject(rid, OpenMode.ForWrite)
          doc.Editor.WriteMessage(vbLf & "Deleting " & rec.GetType.Name.Replace("TableRecord", "").ToLowerInvariant & " """ & rec.Name & """.")
          rec.Erase()
          cnt += 1
        Next
        tr.Commit()
      End Using
      doc.Editor.WriteMessage(vbLf & If(cnt = 0, "No unreferenced objects found.", cnt & " object(s) deleted.") & vbLf)
    End Sub
  End Class

End Namespace

Namespace Bricscad.EditorInput
  Partial Public Class Editor
    ''' <summary>The view made anew from the entities of the current space, as before any view was set.</summary>
    Friend Sub ZoomToExtents()
      _view = Nothing
      SetCurrentView(GetCurrentView())
    End Sub

    ''' <summary>
    ''' The cursor stopping at a point: the PointMonitor handlers get the entities of the current space
    ''' under it (a curve within the pick box, a hundredth of the view's height; another entity within
    ''' its extents), and the tooltip they give is shown on the command line.
    ''' </summary>
    Friend Sub MonitorPoint(p As Point3d)
      If PointMonitorEvent Is Nothing Then Return
      Dim ctx As New InputPointContext(p)
      Dim db As Database = _doc.Database
      Dim vue As ViewTableRecord = _view
      Dim box As Double = GetCurrentView().Height / 100
      _view = vue
      For Each id As ObjectId In CType(db.RawObject(db.CurrentSpaceId), BlockTableRecord)
        Dim ent As Entity = TryCast(id.Slot.Obj, Entity)
        If ent Is Nothing Then Continue For
        Dim hit As Boolean
        Try
          If TypeOf ent Is Curve Then
            hit = CType(ent, Curve).GetClosestPointTo(p, False).DistanceTo(p) <= box
          Else
            Dim e As Extents3d = ent.GeometricExtents
            hit = p.X >= e.MinPoint.X - box AndAlso p.X <= e.MaxPoint.X + box AndAlso p.Y >= e.MinPoint.Y - box AndAlso p.Y <= e.MaxPoint.Y + box
          End If
        Catch ex As Teigha.Runtime.Exception
          hit = False
        End Try
        If hit Then ctx.Picked.Add(New FullSubentityPath({id}, New SubentityId))
      Next
      Dim tip As String = RaisePointMonitor(ctx)
      If tip <> "" Then WriteMessage(vbLf & tip & vbLf)
    End Sub
  End Class
End Namespace
