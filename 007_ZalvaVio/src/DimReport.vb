' Lists the active drawing's dimension styles in a grid with a check column and builds a report
' comparing a fixed set of dimension variables across the checked styles. Load fills and sorts the
' grid, restores the splitter width from the registry, configures the report and generates it
' once. After that, checkbox edits and the select-all and select-none buttons rebuild the report
' through GenReport. IsInit blocks those rebuilds until Load has finished, and the splitter width
' is saved on closing.
Imports BricscadApp = Bricscad.ApplicationServices.Application
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports DotNetSupp

Public Class DimReport

    ''' <summary>
    ''' Stays True until Load ends, so dirty-state events raised while the grid is being filled do
    ''' not trigger GenReport.
    ''' </summary>
    Dim IsInit As Boolean = True
    ''' <summary>
    ''' Serves as both the registry subkey for stored settings and the base name of the help topic.
    ''' </summary>
    Dim ObjKey As String = "DimStyRep"

    ''' <summary>
    ''' Each entry must match a property name on DimStyleTableRecord, because it is read with
    ''' CallByName. List order sets the report's row order, and row J always holds PrpLst(J).
    ''' </summary>
    Dim PrpLst As New List(Of String)(New String() _
        {"Dimadec", "Dimalt", "Dimaltd", "Dimaltf", "Dimaltrnd", "Dimalttd", "Dimalttz", "Dimaltu",
         "Dimaltz", "Dimapost", "Dimarcsym", "Dimasz", "Dimatfit", "Dimaunit", "Dimazin", "Dimblk",
         "Dimblk1", "Dimblk2", "Dimcen", "Dimclrd", "Dimclre", "Dimclrt", "Dimdec", "Dimdle", "Dimdli",
         "Dimdsep", "Dimexe", "Dimexo", "Dimfrac", "Dimfxlen", "DimfxlenOn", "Dimgap", "Dimjogang",
         "Dimjust", "Dimldrblk", "Dimlfac", "Dimlim", "Dimltex1", "Dimltex2", "Dimltype", "Dimlunit",
         "Dimlwd", "Dimlwe", "Dimpost", "Dimrnd", "Dimsah", "Dimscale", "Dimsd1", "Dimsd2", "Dimse1",
         "Dimse2", "Dimsoxd", "Dimtad", "Dimtdec", "Dimtfac", "Dimtfill", "Dimtfillclr", "Dimtih",
         "Dimtix", "Dimtm", "Dimtmove", "Dimtofl", "Dimtoh", "Dimtol", "Dimtolj", "Dimtp", "Dimtsz",
         "Dimtvp", "Dimtxsty", "Dimtxt", "Dimtzin", "Dimupt", "Dimzin"})

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Builds one row per entry of PrpLst, with the upper-cased variable name in column 0. It then
    ''' adds one column per checked style, in grid order. For example, two checked styles give three
    ''' columns.
    ''' </summary>
    Private Sub GenReport()

        Dim Header As New Dictionary(Of String, String)
        Header.Add("Drawing:", BricscadApp.GetSystemVariable("DWGPREFIX") & BricscadApp.GetSystemVariable("DWGNAME"))
        Header.Add("Date/Time:", Format(Now, "Long Date") & "  " & Format(Now, "Long Time"))
        DatRep.SetHeader(Header)

        Dim LayTab As New DataTable
        LayTab.Columns.Add("Variable", GetType(String))

        For I = 0 To StyGrd.RowCount - 1
            If StyGrd(0, I).Value = True Then
                LayTab.Columns.Add(StyGrd(1, I).Value, GetType(String))
            End If
        Next

        For I = 0 To PrpLst.Count - 1
            LayTab.Rows.Add()
            LayTab.Rows(I)(0) = PrpLst(I).ToUpper
        Next

        ' Dimension Styles VLA
        If LayTab.Columns.Count > 1 Then
            ' Advances only for checked rows, so it stays aligned with the columns added above in
            ' the same grid order.
            Dim Ndx As Integer = 1

            Dim Doc As Document = BricscadApp.DocumentManager.MdiActiveDocument
            Dim Db As Database = Doc.Database

            Using Tr As Transaction = Db.TransactionManager.StartTransaction

                Dim ST As DimStyleTable = Db.DimStyleTableId.GetObject(OpenMode.ForRead, False)
                For I = 0 To StyGrd.RowCount - 1
                    If StyGrd(0, I).Value = True Then

                        Dim StyNam As String = StyGrd(1, I).Value
                        Dim DimSty As DimStyleTableRecord = Tr.GetObject(ST.Item(StyNam), OpenMode.ForRead)

                        For J = 0 To PrpLst.Count - 1
                            Dim Cel As String = ""
                            Dim FldNam As String = PrpLst(J)
                            Select Case FldNam
                                ' These properties return an ObjectId. An invalid id leaves the
                                ' cell empty instead of failing on GetObject.
                                Case "Dimblk", "Dimblk1", "Dimblk2", "Dimldrblk"
                                    Dim BlkId As ObjectId = CallByName(DimSty, FldNam, CallType.Get)
                                    If BlkId.IsValid Then Cel = CType(Tr.GetObject(BlkId, OpenMode.ForRead), BlockTableRecord).Name
                                Case "Dimclrd", "Dimclre", "Dimclrt", "Dimtfillclr"
                                    ' The color properties return a Color object, which is shown
                                    ' by its display name.
                                    Cel = CallByName(DimSty, FldNam, CallType.Get).ColorNameForDisplay
                                Case "Dimtxsty"
                                    Cel = CType(Tr.GetObject(DimSty.Dimtxsty, OpenMode.ForRead), TextStyleTableRecord).Name
                                Case "Dimltype", "Dimltex1", "Dimltex2"
                                    Dim LType As ObjectId = CallByName(DimSty, FldNam, CallType.Get)
                                    If LType.IsValid Then Cel = CType(Tr.GetObject(LType, OpenMode.ForRead), LinetypeTableRecord).Name
                                ' Other values are converted to text implicitly. Any failure in
                                ' the late-bound read shows "########" instead of stopping the
                                ' report.
                                Case Else
                                    Try
                                        Cel = CallByName(DimSty, PrpLst(J), CallType.Get)
                                    Catch ex As Exception
                                        Cel = "########"
                                    End Try
                            End Select
                            ' Writes the value at the variable's row and the current style's
                            ' column.
                            LayTab.Rows(J)(Ndx) = Cel
                        Next
                        Ndx += 1
                    End If
                Next

            End Using
        End If
        DatRep.SetData(LayTab)
        DatRep.Generate()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Keeps the left panel width so the next opening can restore the same layout.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
    End Sub


    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)

        ' Falls back to the designer width when no value has been stored yet.
        SplCon.SplitterDistance = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)

        Dim Db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Using Tr As Transaction = Db.TransactionManager.StartTransaction
            Dim ST As DimStyleTable = Db.DimStyleTableId.GetObject(OpenMode.ForRead, False)
            For Each Id As ObjectId In ST
                Dim DimTabRec As DimStyleTableRecord = Tr.GetObject(Id, OpenMode.ForRead, False)
                ' Every style starts checked, so the first report covers all of them.
                StyGrd.Rows.Add(True, CType(DimTabRec, SymbolTableRecord).Name)
            Next Id
        End Using
        ' Sorting by name also fixes the left-to-right order of the style columns in the report.
        StyGrd.Sort(StyGrd.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

        DatRep.SetHelpTopic(ObjKey & ".htm")
        DatRep.ShowNumerics(False)

        GenReport()
        IsInit = False
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Leaves no cell selected when the form first appears.
        StyGrd.CurrentCell = Nothing
    End Sub


    Private Sub StyGrd_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StyGrd.CurrentCellDirtyStateChanged
        If IsInit Then Exit Sub

        If StyGrd.IsCurrentCellDirty Then
            ' A checkbox change is normally committed only when the cell is left. Committing here
            ' lets GenReport see the new Value right away.
            StyGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
            GenReport()
        End If

    End Sub

    Private Sub SelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelAll.Click
        ' Clearing the current cell ends any edit in progress before the values are set in code.
        StyGrd.CurrentCell = Nothing
        For I = 0 To StyGrd.RowCount - 1
            StyGrd(0, I).Value = True
        Next
        GenReport()
    End Sub

    Private Sub SelNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelNon.Click
        StyGrd.CurrentCell = Nothing
        ' Unchecking every row makes GenReport produce the name column only.
        For I = 0 To StyGrd.RowCount - 1
            StyGrd(0, I).Value = False
        Next
        GenReport()
    End Sub

End Class
