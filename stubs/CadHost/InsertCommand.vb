' Stand-in's own host machinery (namespace CadHost): the host's -INSERT command, which the plug-in sends
' to the command line ("_-Insert <file> _S <scale>", BlkStpIns and BlkInsPts). As on the host's command
' line, the text typed ahead answers its prompts first (the words after the command, then the lines
' queued after it; a space ends an answer as Enter does, but not inside double quotes, which are
' dropped), then the user's lines on standard input.
Imports System.Globalization
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Namespace CadHost

  Partial Public NotInheritable Class Host
    ''' <summary>The next answer typed ahead, echoed after its prompt; Nothing when none is left.</summary>
    Private Shared Function TypedAhead(doc As Document, words As Queue(Of String), prompt As String) As String
      If words.Count = 0 AndAlso _queue.Count > 0 Then
        For Each w As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(_queue.Dequeue, """[^""]*""|[^ ]+")
          words.Enqueue(w.Value.Trim(""""c))
        Next
      End If
      If words.Count = 0 Then Return Nothing
      Dim ans As String = words.Dequeue
      doc.Editor.WriteMessage(vbLf & prompt.TrimStart(ControlChars.Cr, ControlChars.Lf) & ans & vbLf)
      Return ans
    End Function

    ''' <summary>
    ''' -INSERT: the block, by its name or by a drawing file (whose model space makes the block of the
    ''' file's name, unless the drawing has that block already); at the insertion point's prompt, Scale
    ''' and the scale factor; then the insertion point and the rotation angle (degrees). The block
    ''' reference goes into the current space.
    ''' </summary>
    Private Shared Sub Insert(doc As Document, words As Queue(Of String))
      Dim ed As Editor = doc.Editor, db As Database = doc.Database
      Dim pso As New PromptStringOptions(vbLf & "Enter block name or [?]:")
      Dim ans As String = TypedAhead(doc, words, pso.PromptText)
      If ans Is Nothing Then
        Dim psr As PromptResult = ed.GetString(pso)
        If psr.Status <> PromptStatus.OK OrElse psr.StringResult = "" Then Return
        ans = psr.StringResult
      End If
      Dim name As String = IO.Path.GetFileNameWithoutExtension(ans.Replace("\"c, "/"c))
      Dim btrId As ObjectId
      Dim bt As BlockTable = CType(db.RawObject(db.BlockTableId), BlockTable)
      If bt.Has(name) Then
        btrId = bt(name)
      Else
        Using src As New Database(False, True)
          src.ReadDwgFile(ans, IO.FileShare.Read, True, "")
          btrId = db.Insert(name, src, True)
        End Using
      End If
      Dim scl As Double = 1, rot As Double = 0, pt As Point3d
      Do
        Dim ppo As New PromptPointOptions(vbLf & "Specify insertion point or [Scale]: ", "Scale")
        ans = TypedAhead(doc, words, ppo.PromptText)
        If ans Is Nothing Then
          Dim ppr As PromptPointResult = ed.GetPoint(ppo)
          If ppr.Status = PromptStatus.OK Then pt = ppr.Value : Exit Do
          If ppr.Status <> PromptStatus.Keyword Then Return
        ElseIf ppo.Keywords.Match(ans.TrimStart("_"c)) Is Nothing Then
          pt = Point3d.Parse(ans) : Exit Do
        End If
        Dim pdo As New PromptDoubleOptions(vbLf & "Specify scale factor for XYZ axes: ") With {.DefaultValue = scl, .AllowZero = False}
        ans = TypedAhead(doc, words, pdo.PromptText)
        If ans Is Nothing Then
          Dim pdr As PromptDoubleResult = ed.GetDouble(pdo)
          If pdr.Status <> PromptStatus.OK Then Return
          scl = pdr.Value
        Else
          scl = Double.Parse(ans, CultureInfo.InvariantCulture)
        End If
      Loop
      Dim pao As New PromptAngleOptions(vbLf & "Specify rotation angle: ") With {.DefaultValue = 0}
      ans = TypedAhead(doc, words, pao.PromptText)
      If ans Is Nothing Then
        Dim par As PromptDoubleResult = ed.GetAngle(pao)
        If par.Status <> PromptStatus.OK Then Return
        rot = par.Value
      Else
        rot = Double.Parse(ans, CultureInfo.InvariantCulture) * Math.PI / 180
      End If
      Using tr As Transaction = db.TransactionManager.StartTransaction
        Dim spc As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
        Dim ref As New BlockReference(pt, btrId) With {.ScaleFactors = New Scale3d(scl), .Rotation = rot}
        spc.AppendEntity(ref)
        tr.AddNewlyCreatedDBObject(ref, True)
        tr.Commit()
      End Using
    End Sub
  End Class

End Namespace
