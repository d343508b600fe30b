Imports System.Drawing
Imports DotNetSupp
Imports Teigha.DatabaseServices

' The layer data that LayReport's report is built from.
Partial Public Class LayReport

    ''' <summary>
    ''' Fills LayDat with one row per layer of the active drawing, a column per HdrLst name (plus
    ''' ColorName and ColorOLE for the color cell). "Include Only Visible Layers" (IncVis) leaves out
    ''' layers that are off or frozen; xref layers come in only with "Include Xrefs" (IncXrf).
    ''' </summary>
    Private Sub CollectLayerData()

        LayDat = New DataTable
        LayDat.Columns.Add("Status", GetType(Boolean))
        LayDat.Columns.Add("Name", GetType(String))
        LayDat.Columns.Add("Off", GetType(Boolean))
        LayDat.Columns.Add("Frozen", GetType(Boolean))
        LayDat.Columns.Add("Locked", GetType(Boolean))
        LayDat.Columns.Add("Color", GetType(String))
        LayDat.Columns.Add("ColorName", GetType(String))
        LayDat.Columns.Add("ColorOLE", GetType(Integer))
        LayDat.Columns.Add("Linetype", GetType(String))
        LayDat.Columns.Add("Lineweight", GetType(Integer))
        LayDat.Columns.Add("Transparency", GetType(Integer))
        LayDat.Columns.Add("PlotStyle", GetType(String))
        LayDat.Columns.Add("Plot", GetType(Boolean))
        LayDat.Columns.Add("NewVP", GetType(Boolean))
        LayDat.Columns.Add("Description", GetType(String))

        Using Tx As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim LayTbl As LayerTable = Tx.GetObject(ActDbs.LayerTableId, OpenMode.ForRead)
            For Each LayId As ObjectId In LayTbl
                Dim LayRec As LayerTableRecord = Tx.GetObject(LayId, OpenMode.ForRead)
                If LayRec.IsDependent AndAlso Not IncXrf.Checked Then Continue For
                If IncVis.Checked AndAlso (LayRec.IsOff OrElse LayRec.IsFrozen) Then Continue For
                Dim LinNam As String = ""
                If Not LayRec.LinetypeObjectId.IsNull Then LinNam = CType(Tx.GetObject(LayRec.LinetypeObjectId, OpenMode.ForRead), LinetypeTableRecord).Name
                Dim TrnVal As Integer = 0
                If LayRec.Transparency.IsByAlpha Then TrnVal = CInt(100 - ((LayRec.Transparency.Alpha / 255) * 100))
                Dim ColOle As Integer = ColorTranslator.ToOle(System.Drawing.Color.FromArgb(LayRec.Color.Red, LayRec.Color.Green, LayRec.Color.Blue))
                LayDat.Rows.Add(LayRec.IsUsed, LayRec.Name, LayRec.IsOff, LayRec.IsFrozen, LayRec.IsLocked,
                                LayRec.Color.ColorName, LayRec.Color.ColorName, ColOle, LinNam, CInt(LayRec.LineWeight),
                                TrnVal, LayRec.PlotStyleName, LayRec.IsPlottable, LayRec.ViewportVisibilityDefault, LayRec.Description)
            Next
            Tx.Commit()
        End Using

    End Sub

End Class
