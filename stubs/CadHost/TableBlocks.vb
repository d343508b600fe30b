' CAD host stand-in: a table's block is drawn when the transaction that made or
' changed the table commits, as the host draws it when the table is closed, so the block and its
' multiline texts (one a cell) stay in the drawing and keep their ids through later aborts.
Namespace Teigha.DatabaseServices
  Partial Public Class Transaction
    ''' <summary>Draws again the block of each table made or changed in the transaction (Commit of the outermost one calls it).</summary>
    Friend Sub DrawTables()
      For Each Tbl As Table In Created.Concat(Snapshots.Keys).OfType(Of Table).Where(Function(t) t.Slot IsNot Nothing AndAlso Not t.IsErased).Distinct.ToList
        ' A copy of a table (in this drawing or from another) gets its own block, not the one of the table it was copied from.
        Dim Own As BlockTableRecord = If(Tbl.BlockTableRecord.Database Is Tbl.Database, TryCast(Tbl.BlockTableRecord.Slot?.Obj, BlockTableRecord), Nothing)
        If Own Is Nothing OrElse Own.Name <> "*T" & Tbl.Handle.ToString Then Tbl.BlockTableRecord = ObjectId.Null
        Tbl.RecomputeTableBlock(True)
      Next
    End Sub
  End Class
End Namespace
