' Provides AutoCAD commands that work on the active drawing: entering a value in an alternate
' unit, listing extended-data application names, tiling PDF pages as underlays, importing ASCII
' point files and exporting a selection to an SVG file. Each public Sub is a self-contained
' command that prompts through the editor helpers in SupExtEditor and reads the drawing through
' SupExtDatabase or the document manager. The alternate unit and the SVG scale factor are kept in
' the registry, so a choice made in one run becomes the default for the next. The PDF and point
' commands commit their transactions. The SVG export aborts its transaction, so any scaling it
' applies is thrown away once the file is written.
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Geometry
Imports AcAp = Autodesk.AutoCAD.ApplicationServices
Imports AcDb = Autodesk.AutoCAD.DatabaseServices
Imports AcEd = Autodesk.AutoCAD.EditorInput

''' <summary>
''' Holds no fields, so no state is shared between the commands; anything that must last between
''' runs goes through GenRegistry.
''' </summary>
Module MiscCmdUtils

#Region " Project Support Commands "

  ''' <summary>
  ''' Asks for a number in the stored alternate unit, multiplies it by the alternate-to-current
  ''' scale and sends the result to the command line as typed input. The Change keyword only picks
  ''' and stores a new alternate unit; it sends nothing, so the command must be run again to enter a
  ''' value. Unitless drawings (INSUNITS 0) are refused because no scale can be derived.
  ''' </summary>
  Public Sub AltUnits()

    ' Clear The Command Help
    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    ' Get Current Dbs Units
    Dim iCurUnits As Integer = SupExtDatabase.ActDbs.Insunits

    ' Check Current Dbs Units
    If iCurUnits <> 0 Then

      ' If Feet Use Meters Otherwise Use Feet
      Dim iAltUnits As Integer = IIf(iCurUnits = 2,
                                      AcDb.UnitsValue.Meters,
                                      AcDb.UnitsValue.Feet)

      ' Get Previous AltUnits
      iAltUnits = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio",
                                                     "GenAltUni",
                                                     "AltSys",
                                                     iAltUnits)
      ' Get Scale Between Current Unit and Alternate Unit
      Dim dScale As Double = SupExtUnits.UnitScale(iAltUnits, iCurUnits)

      ' Dbs Info
      SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Current (" & SupExtUnits.UnitName(iCurUnits) & "), " &
                              "Alternate (" & SupExtUnits.UnitName(iAltUnits) & "), " &
                              "Scale (" & dScale.ToString & ")",
                              True)

      ' Define Prompt Data
      Dim oPdo As New AcEd.PromptDoubleOptions(vbLf & "DS> Alternate Value:")

      ' Display Change Keyword
      oPdo.Keywords.Add("Change")

      ' Get Result And Test 
      Dim oRsp As AcEd.PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(oPdo)
      ' OK means a number was typed. dScale is used as the factor that turns an alternate-unit
      ' value into current units, e.g. 10 typed with a scale of 0.3048 sends 3.048.
      If oRsp.Status = AcEd.PromptStatus.OK Then

        ' Convert Input To Current Units
        Dim sCmd As String = DotNetSupp.GenDouble.MultiplyBy(oRsp.Value, dScale) & vbCr

        ' Perform Operation
        SupExtEditor.SendCommand(SupExtEditor.ActEdt, sCmd, False, True, True)

      ElseIf oRsp.Status = AcEd.PromptStatus.Keyword Then

        ' Prompt For Alternate Unit
        Dim dUnits As New Dictionary(Of String, String)
        ' Lists every unit code from UnitMin to UnitMax, leaving out 0 (unitless) and the
        ' drawing's own unit, so the alternate can never match the current unit.
        For iUnit As Integer = SupExtUnits.UnitMin() To SupExtUnits.UnitMax()
          If (Not iUnit = 0) And (Not iUnit = iCurUnits) Then
            ' Each key starts with its numeric code and a period, e.g. "6. " followed by the unit
            ' name; that prefix is the only thing parsed back from the chosen item.
            dUnits.Add(iUnit.ToString & ". " & SupExtUnits.UnitName(iUnit), "")
          End If
        Next

        ' Get New Alternate Unit
        Dim sVal As String = AppSupport.SelectItem("Alternate Unit", dUnits, False)
        ' An empty or cancelled pick leaves the stored alternate unit unchanged. The text before
        ' the first period is converted back to the unit code, so "6. ..." gives 6.
        If DotNetSupp.GenStrings.IsValid(sVal) Then

          ' Get Int From String And Return
          iAltUnits = sVal.Substring(0, sVal.IndexOf("."))

          ' Get Scale Between Current Unit and New Alternate Unit
          dScale = SupExtUnits.UnitScale(iAltUnits, iCurUnits)

          ' Dbs Info
          SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Current (" & SupExtUnits.UnitName(iCurUnits) & "), " &
                                  "Alternate (" & SupExtUnits.UnitName(iAltUnits) & "), " &
                                  "Scale (" & dScale.ToString & ")",
                                  True)

          ' Place New Alternate Unit
          DotNetSupp.GenRegistry.RegPutValue("ZalvaVio",
                                             "GenAltUni",
                                             "AltSys",
                                             iAltUnits)

        End If

      End If

    Else

      ' Inform User
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Current Drawing is Unitless (INSUNITS=0) !!!", True)

    End If

  End Sub
  ''' <summary>
  ''' Lists, for each picked object, the application names of its extended data, with a dashed rule
  ''' after each object that has any. Objects without extended data get a one-line notice instead.
  ''' An empty selection prints nothing at all.
  ''' </summary>
  Public Sub AppIdList()

    ' Get User Selected Entities
    Dim arEnts As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Objects ...",
                                                         New Short() {0}, New String() {"*"})

    ' Test Current Selection
    If arEnts.Count > 0 Then

      ' Draw A Line
      SupExtEditor.EchoString(SupExtEditor.ActEdt, StrDup(40, "-"), True)

      ' Process Each Entity
      For Each iEntity As Long In arEnts

        ' Get Extended Data Names
        Dim arXdNam As List(Of String) = GenOther.ObjXdataNamesX(iEntity)

        ' Test For Extended Data On The Entity
        If arXdNam.Count > 0 Then

          ' Entity
          SupExtEditor.EchoString(SupExtEditor.ActEdt, "ObjectID " & iEntity, True)

          ' Process Each Extended Data Name
          For Each sXdName As String In arXdNam

            ' ApplicationName
            SupExtEditor.EchoString(SupExtEditor.ActEdt, sXdName, True)

          Next

          ' Draw A Line
          SupExtEditor.EchoString(SupExtEditor.ActEdt, StrDup(40, "-"), True)

        Else

          ' Inform User
          SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Object has no extended entity data", True)

        End If

      Next

    End If

  End Sub

#End Region

#Region " Project Command Support "

  ''' <summary>
  ''' Places consecutive pages of one PDF file as underlays, starting at a picked lower-left point.
  ''' Pages stack downward in a column and wrap to a new column after the given row count. The loop
  ''' ends at the last page of the range, at the first page that does not load, or at the first page
  ''' whose extents are 0.25 or less in width or height. The view then zooms to all placed pages.
  ''' </summary>
  Public Sub PdfPages()

    ' Ask User For A File
    Using ofd As New OpenFileDialog() With {.Filter = "Portable Document Files (*.pdf)|*.pdf",
                                            .Title = "Select File"}
      ' Each later prompt is nested inside the previous one's OK test, so cancelling any of them
      ' leaves the drawing untouched.
      If ofd.ShowDialog = DialogResult.OK Then

        ' Get Selected File
        Dim sFle As String = ofd.FileName

        ' Define Point Options And Prompt
        Dim opr As New AcEd.PromptPointOptions(vbLf & "DS> Starting Point (LowerLeft):")

        ' Define Point Result And Prompt And Test Result
        Dim prPoint As AcEd.PromptPointResult = SupExtEditor.ActEdt.GetPoint(opr)
        ' This point is also the column top: every new column goes back to prPoint.Value.Y.
        If prPoint.Status = AcEd.PromptStatus.OK Then

          ' Define String Options And Prompt
          Dim oPso As New AcEd.PromptStringOptions(vbLf & "DS> Page Range (Enter for All):")

          ' Request The Page Range And Test Rsp For Cancel
          Dim oPsr As AcEd.PromptResult = SupExtEditor.ActEdt.GetString(oPso)
          ' Only a "min-max" answer narrows the pages. An empty answer, or one without a hyphen,
          ' keeps the default range of 1 to 999.
          If oPsr.Status = AcEd.PromptStatus.OK Then

            ' Store Input
            Dim sInput As String = oPsr.StringResult

            ' Request Integer Result
            Dim oPio As New AcEd.PromptIntegerOptions(vbLf & "DS> Maximum Number of Rows:") With {.DefaultValue = 999}
            ' The default of 999 rows effectively keeps every page in a single column.
            Dim oPir As AcEd.PromptIntegerResult = SupExtEditor.ActEdt.GetInteger(oPio)
            If oPir.Status = AcEd.PromptStatus.OK Then

              ' Default Min And Max
              Dim iMin As Integer = 1
              ' 999 is an upper bound, not a page count; the loop stops early when a page fails to
              ' load.
              Dim iMax As Integer = 999

              ' Test For Range
              If sInput.Contains("-") Then

                ' Get Page SubString
                Dim arPag As List(Of String) = New List(Of String)(sInput.Split("-"))
                ' "3-7" splits into "3" and "7", giving pages 3 through 7.
                iMin = DotNetSupp.GenStrings.ToInteger(arPag(0))
                iMax = DotNetSupp.GenStrings.ToInteger(arPag(1))

              End If

              ' Define The Master Extents
              Dim oExtMas As New AcDb.Extents3d

              ' Define The Starting Point
              Dim oStrPnt As Point3d = prPoint.Value

              ' Connect The Database
              Dim sDbs As AcDb.Database = AcAp.Application.DocumentManager.MdiActiveDocument.Database

              ' Define This Transaction
              Using iTrn As AcDb.Transaction = sDbs.TransactionManager.StartTransaction()

                ' Define Blocktable
                Dim sBtr As AcDb.BlockTable = iTrn.GetObject(sDbs.BlockTableId, AcDb.OpenMode.ForRead)

                ' define blocktablerecord
                Dim sBtt As AcDb.BlockTableRecord = SupExtEditor.ActSpc()

                ' Get Dictionaries
                Dim sNdc As AcDb.DBDictionary = iTrn.GetObject(sDbs.NamedObjectsDictionaryId, AcDb.OpenMode.ForWrite)

                ' Get The Pdf Dictionary Key
                Dim sUdc As String = AcDb.UnderlayDefinition.GetDictionaryKey(GetType(AcDb.PdfDefinition))

                ' Test For It
                If Not sNdc.Contains(sUdc) Then

                  ' Define Dictionary
                  Using dPdf As New AcDb.DBDictionary()

                    ' Add It
                    sNdc.SetAt(sUdc, dPdf)
                    ' The PDF definitions dictionary is created under the named objects dictionary
                    ' only the first time; later runs reuse it.
                    iTrn.AddNewlyCreatedDBObject(dPdf, True)

                  End Using

                End If

                ' Define Definition Id
                Dim sUdi As AcDb.ObjectId = AcDb.ObjectId.Null

                ' Open The Dictionary
                Dim sUdt As AcDb.DBDictionary = iTrn.GetObject(sNdc.GetAt(sUdc), AcDb.OpenMode.ForWrite)

                ' Set Coordinates
                Dim iCol As Integer = 0
                ' dWdt keeps the widest page placed so far. It is not reset per column, so each
                ' column shift uses the widest page of all earlier columns.
                Dim dWdt As Double = 0.0

                ' Process Each Page
                For iPag As Integer = iMin To iMax

                  ' Define This Pdf
                  Using sPdf As New AcDb.PdfDefinition()

                    ' Set The File
                    sPdf.SourceFileName = sFle

                    ' set pagenumber
                    sPdf.ItemName = iPag.ToString

                    ' Test For Load
                    If sPdf.Loaded Then

                      ' define dictionary key
                      Dim sKey As String = IO.Path.GetFileNameWithoutExtension(sFle) & "_" & sPdf.ItemName

                      ' add underlay
                      sUdi = sUdt.SetAt(sKey, sPdf)
                      ' The definition key is the file name without extension plus "_" and the
                      ' page number, e.g. "plan_3", so each page of a file gets its own
                      ' definition.
                      iTrn.AddNewlyCreatedDBObject(sPdf, True)

                      ' test for definitionid
                      If sUdi.IsValid Then

                        ' Define The Page Extents
                        Dim oExtPag As New AcDb.Extents3d

                        ' Define This Underlay
                        Using sPue As New AcDb.PdfReference()

                          ' define This Underlay
                          sPue.DefinitionId = sUdi

                          ' Set Position point
                          sPue.Position = oStrPnt

                          ' Assign Scale Factors
                          sPue.ScaleFactors = New Scale3d(1.0, 1.0, 1.0)

                          ' assign rotation
                          sPue.Rotation = 0.0

                          ' Set Page Extents
                          oExtPag = sPue.GeometricExtents

                          ' is the page wide enough
                          If If(SupExtExtents3d.Width(oExtPag) > 0.25,
                                 SupExtExtents3d.Height(oExtPag) > 0.25,
                                 False) Then

                            ' append it
                            sBtt.AppendEntity(sPue)
                            ' The reference is appended only when both sides of its extents exceed
                            ' 0.25. The same test below decides whether to advance or to stop the
                            ' loop.
                            iTrn.AddNewlyCreatedDBObject(sPue, True)

                          End If

                        End Using

                        ' is the page wide enough
                        If If(SupExtExtents3d.Width(oExtPag) > 0.25,
                               SupExtExtents3d.Height(oExtPag) > 0.25,
                               False) Then

                          ' Define The next Page location
                          oStrPnt = New Point3d(oStrPnt.X, oStrPnt.Y - SupExtExtents3d.Height(oExtPag) - 1, 0.0)

                          ' Set Largest Column Width
                          dWdt = Math.Max(dWdt, SupExtExtents3d.Width(oExtPag))

                          ' Append To The Master Extents
                          oExtMas.AddExtents(oExtPag)

                        Else

                          ' No More Valid Images
                          Exit For

                        End If

                      End If

                    Else

                      ' No Longer Found
                      Exit For

                    End If

                  End Using

                  ' Bump Columns
                  iCol += 1

                  ' Test For New Row Start
                  If iCol = oPir.Value Then

                    ' Reset Columns
                    iCol = 0

                    ' Define The next Page location
                    oStrPnt = New Point3d(oStrPnt.X + dWdt + 1, prPoint.Value.Y, 0.0)

                  End If

                Next

                ' Commit The Transaction
                iTrn.Commit()

              End Using

              ' Zoom Window
              If SupExtExtents3d.IsValid(oExtMas) Then SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, oExtMas.MinPoint, oExtMas.MaxPoint, 0.0F)

            End If

          End If

        End If

      End If

    End Using

  End Sub
  ''' <summary>
  ''' Reads an ASCII file of three-value lines and adds one DBPoint per line to model space. The
  ''' chosen file-type filter decides both the separator (comma or blanks) and the axis order (X Y
  ''' or Y X). Lines that do not split into exactly three fields are skipped, so headers and blank
  ''' lines need no special handling. A progress meter follows the read position through the file.
  ''' </summary>
  Public Sub PointFile()

    ' Select Data File To Open
    Dim ofd As New OpenFileDialog With {.Filter = "Ascii X,Y,Z File|*.asc;*.csv;*.txt|Ascii X Y Z File|*.asc;*.csv;*.txt|Ascii Y,X,Z File|*.asc;*.csv;*.txt|Ascii Y X Z File|*.asc;*.csv;*.txt",
                                        .Title = "Select Data File"}

    ' Test A Select
    If ofd.ShowDialog = DialogResult.OK Then

      ' Set Constant
      Dim vNrm As New Vector3d(0, 0, 1)

      ' Store Filename
      Dim sFle As String = ofd.FileName

      ' Initialize The Progress Meter
      SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Reading: ", 100)

      ' Get The Database
      Dim sDbs As AcDb.Database = AcAp.Application.DocumentManager.MdiActiveDocument.Database
      ' All points go into a single transaction committed after the whole file is read, so the
      ' import is applied as one unit.
      Using iTrn As AcDb.Transaction = sDbs.TransactionManager.StartTransaction()

        ' Define Dbs Entities And Open For Write
        Dim sBtr As AcDb.BlockTable = sDbs.BlockTableId.GetObject(AcDb.OpenMode.ForRead)
        ' Always targets model space, whatever space is current; PdfPages instead uses the current
        ' space from SupExtEditor.ActSpc.
        Dim sBtt As AcDb.BlockTableRecord = sBtr(AcDb.BlockTableRecord.ModelSpace).GetObject(AcDb.OpenMode.ForWrite)

        ' Define The Data Over Collection Stream To Parse
        ' Use Basestream To Collect Internal Filelength 
        Dim sRdr As New IO.StreamReader(sFle, System.Text.Encoding.Default)
        ' The reader's BaseStream supplies the file length and position that drive the progress
        ' percentage below.
        Using sRdr

          ' Start Processing
          Dim vXyz As Double
          Dim iPrc As Integer
          Dim iEnd As Integer
          Dim vDat As String
          ' Peek returns -1 at end of file, which ends the loop.
          While sRdr.Peek() >= 0

            ' Read The Line
            vDat = sRdr.ReadLine()

            ' Split It
            Dim sVal As New List(Of String)
            ' FilterIndex is 1-based and follows the order of the four filter entries: 1 X,Y,Z; 2
            ' X Y Z; 3 Y,X,Z; 4 Y X Z.
            Select Case ofd.FilterIndex
              Case 1, 3
                sVal.AddRange(vDat.Split(","))

              ' Tabs become spaces and runs of spaces are collapsed, so "1.5<TAB> 2.0   3.0"
              ' splits into exactly three fields.
              Case 2, 4
                vDat = vDat.Replace(vbTab, " ")
                While vDat.Contains("  ")
                  vDat = vDat.Replace("  ", " ")
                End While
                sVal.AddRange(vDat.Split(" "))

            End Select
            ' The strings are turned into Double by Visual Basic's implicit conversion, so the
            ' decimal separator follows the current culture.
            If sVal.Count = 3 Then

              'Test For X Y Order
              Dim yVal As Double
              Dim xVal As Double
              ' Filters 3 and 4 swap the first two fields, so "100,200,5" read with filter 3 gives
              ' X=200, Y=100, Z=5.
              Select Case ofd.FilterIndex
                Case 1, 2
                  yVal = sVal(1)
                  xVal = sVal(0)

                Case 3, 4
                  yVal = sVal(0)
                  xVal = sVal(1)

              End Select
              vXyz = sVal(2)

              ' Define The Point
              Dim sPnt As New Point3d(xVal, yVal, vXyz)

              ' Create The Point
              Using sPdp As New AcDb.DBPoint(sPnt)

                ' Set Defaults
                sPdp.SetDatabaseDefaults()

                ' add it
                sBtt.AppendEntity(sPdp)
                ' SetDatabaseDefaults gives the point the drawing's current layer, color and other
                ' defaults before it is added.
                iTrn.AddNewlyCreatedDBObject(sPdp, True)

              End Using

            End If

            ' Set Percent
            iEnd = CInt((sRdr.BaseStream.Position / sRdr.BaseStream.Length) * 100)

            ' Test Uptick
            If iEnd > iPrc Then

              ' The meter was set up for 100 steps and advances once for each rise in the whole
              ' percentage, e.g. position 25600 of 51200 bytes gives 50. Position grows in
              ' buffered chunks, so several lines can share one percentage.
              SupExtEditor.ProgressBump(SupExtEditor.ActEdt)

              ' Update Percent
              iPrc = iEnd

            End If

          End While

          ' Close The Reader
          sRdr.Close()

        End Using

        ' commit the transaction
        iTrn.Commit()

      End Using

      ' Terminate The Progress Meter
      SupExtEditor.ProgressStop(SupExtEditor.ActEdt)

    End If

  End Sub

#End Region

#Region " Exports "

  ''' <summary>
  ''' Writes the selected entities to an SVG file. A first pass collects the selection extents. When
  ''' the scale factor is not 1, the entities are scaled about the extents' minimum point and the
  ''' extents are rebuilt. Each entity is then written as an SVG element, with coordinates taken
  ''' through RelativeX/RelativeY against those extents. The transaction is aborted at the end, so
  ''' the scaling exists only while the file is being written.
  ''' </summary>
  Public Sub SvgExport()

    ' Define Selection Filter
    Dim sCls As String = "ARC,CIRCLE,ELLIPSE,INSERT,LINE,LWPOLYLINE,MLINE,MTEXT,POINT,POLYLINE,SOLID,SPLINE,TEXT"
    ' DXF group 0 (Start) filters by entity type name; the comma list allows any of these types.
    Dim arTyp As AcDb.TypedValue() = {New AcDb.TypedValue(CInt(AcDb.DxfCode.Start), sCls)}
    Dim oSlf As New AcEd.SelectionFilter(arTyp)

    ' Filter For Lines
    Dim oPsr As AcEd.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(oSlf)
    If oPsr.Status = AcEd.PromptStatus.OK Then

      ' Define Options And Prompt
      Dim oPdo As New AcEd.PromptDoubleOptions(vbLf & "DS> Scale Factor:") With {.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "ExpSvgFil", "SclFac", 1.0)}
      Dim oPdr As AcEd.PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(oPdo)
      If oPdr.Status = AcEd.PromptStatus.OK Then

        ' Pick A File Name
        Using sfd As New SaveFileDialog With {.Filter = "Scalable Vector Graphics (*.svg)|*.svg",
                                              .Title = "Specify Graphics File"}
          ' Test For Debug
          If Debugger.IsAttached Then

            ' Do Not Prompt And Set Filename
            sfd.OverwritePrompt = False
            ' While a debugger is attached, the dialog opens preset to a fixed test file and does
            ' not ask before overwriting it.
            sfd.FileName = "D:\Temp\Test.svg"

          End If

          ' Create Text File If Accepted
          If sfd.ShowDialog = DialogResult.OK Then

            ' Save The ScaleFactor
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "ExpSvgFil", "SclFac", oPdr.Value)

            ' Define And Write File
            Using sRdr As New IO.StreamWriter(sfd.FileName, False, System.Text.Encoding.Default)

              ' Get The Database
              Using iTrn As AcDb.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                ' Define Master Extents
                Dim oMex As New AcDb.Extents3d

                ' Process The Selection Set For Extents
                For Each sId As AcDb.ObjectId In oPsr.Value.GetObjectIds

                  ' Get The Entity
                  Dim sEnt As AcDb.Entity = iTrn.GetObject(sId, AcDb.OpenMode.ForRead, False)

                  ' Append it
                  oMex.AddExtents(sEnt.GeometricExtents)

                Next

                ' Test For Scale
                If oPdr.Value <> 1 Then

                  ' Define The Pivot Point
                  Dim oPiv As Point3d = oMex.MinPoint

                  ' Reset Master Extents
                  oMex = New AcDb.Extents3d()

                  ' Process The Selection Set For Scaling
                  For Each sId As AcDb.ObjectId In oPsr.Value.GetObjectIds

                    ' Get The Entity
                    Dim sEnt As AcDb.Entity = iTrn.GetObject(sId, AcDb.OpenMode.ForWrite, True)

                    ' Scale It
                    sEnt.TransformBy(Matrix3d.Scaling(oPdr.Value, oPiv))

                    ' Append it
                    oMex.AddExtents(sEnt.GeometricExtents)

                  Next

                End If

                ' Define The ViewBox
                Dim sVwb As String = "viewBox='"
                ' The viewBox starts at 0 0 and is as wide and tall as the (possibly scaled)
                ' master extents, e.g. extents from (10,20) to (110,70) give "0.000 0.000 100.000
                ' 50.000".
                Dim oExt As AcDb.Extents3d = SupExtExtents3d.ScaledBy(oMex, 1.0)
                sVwb &= "0.000 "
                sVwb &= "0.000 "
                sVwb &= SupExtExtents3d.Width(oExt).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                sVwb &= SupExtExtents3d.Height(oExt).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "'"

                ' Define The Order Of Objects To Render
                Dim arOid As New List(Of AcDb.ObjectId)
                For Each vOid As AcDb.ObjectId In oPsr.Value.GetObjectIds : arOid.Add(vOid) : Next
                ' Later SVG elements paint over earlier ones, so reversing the list leaves the
                ' first id in the selection drawn on top.
                arOid.Reverse()

                ' Define Scale Factor For Points
                Dim dFac As Double = Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("PDSIZE") * 0.5 * oPdr.Value

                ' Write File Header
                sRdr.WriteLine("<?xml version='1.0' encoding='UTF-8' ?>")
                ' The attributes are built with single quotes, and each element line below swaps
                ' them for double quotes as it is written.
                sRdr.WriteLine("<svg xmlns='http://www.w3.org/2000/svg' version='1.1' " & sVwb & ">")

                ' Initialize The Progress Meter
                SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing:", oPsr.Value.GetObjectIds.Length)

                ' Process The Selection Set
                For Each sId As AcDb.ObjectId In arOid

                  ' Get The Entity
                  Dim sEnt As AcDb.Entity = iTrn.GetObject(sId, AcDb.OpenMode.ForRead, False)

                  ' Define The Color And Type
                  Dim sClr As String = DotNetSupp.GenColor.ToHtmlRGB(SupExtEntity.TrueColor(sEnt))
                  ' The switch is on the runtime class name. "Polyline" matches only the
                  ' lightweight polyline; an old-style POLYLINE (Polyline2d or Polyline3d) and
                  ' MLINE fall to Case Else.
                  Select Case sEnt.GetType.Name

                    Case "Arc"
                      Dim oArc As AcDb.Arc = sEnt
                      Dim sStr As String = "<path d='"
                      sStr &= "M " & SupExtExtents3d.RelativeX(oMex, oArc.StartPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                      sStr &= SupExtExtents3d.RelativeY(oMex, oArc.StartPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                      sStr &= "A "
                      sStr &= oArc.Radius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                      sStr &= oArc.Radius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                      ' SVG arc flags: the large-arc flag is 1 when the arc spans more than 180
                      ' degrees (TotalAngle above pi); the sweep flag is always written as 0.
                      sStr &= "0 " & IIf(oArc.TotalAngle > Math.PI, "1", "0") & " 0 "
                      sStr &= SupExtExtents3d.RelativeX(oMex, oArc.EndPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                      sStr &= SupExtExtents3d.RelativeY(oMex, oArc.EndPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "stroke='" & sClr & "' stroke-width='1' fill='none' />"
                      sRdr.WriteLine(StrDup(2, " ") & sStr.Replace("'", Chr(34)))

                    ' Block references are written as the polylines that
                    ' SupExtBlockRef.ToPolylines returns, grouped under one <g> whose id comes
                    ' from DateTimeKey.
                    Case "BlockReference"
                      ' Explode Blocks In To Polylines
                      Dim ent As AcDb.BlockReference = sEnt
                      Dim arLin As List(Of AcDb.Polyline) = SupExtBlockRef.ToPolylines(ent, True)

                      ' Write Comment To Show Block
                      sRdr.WriteLine(StrDup(2, " ") & "<g id=" & Chr(34) & DotNetSupp.GenDateTime.DateTimeKey(Nothing) & Chr(34) & ">")

                      ' Classify The Points
                      For Each oLin As AcDb.Polyline In arLin

                        ' Get The Points
                        Dim arPts As List(Of Point3d) = SupExtCurve.Points(oLin)

                        ' Assign Type
                        Dim bClo As Boolean = SupExtEntity.IsClosed(oLin)
                        Dim sPtr As String = IIf(bClo, "<polygon", "<polyline")
                        sPtr &= " points='"
                        For iPtr As Integer = 0 To arPts.Count - 1
                          Dim sPnt As Point3d = arPts.Item(iPtr)
                          ' Inside the loop iPtr is always below Count, so this adds a space
                          ' before every pair except the first.
                          sPtr &= IIf(iPtr > 0 And iPtr < arPts.Count, " ", "")
                          sPtr &= SupExtExtents3d.RelativeX(oMex, sPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                          sPtr &= SupExtExtents3d.RelativeY(oMex, sPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                        Next
                        sPtr &= "' stroke='" & sClr & "' stroke-width='1' fill='none' />"
                        sRdr.WriteLine(StrDup(4, " ") & sPtr.Replace("'", Chr(34)))

                      Next

                      ' Write Comment To Show Block
                      sRdr.WriteLine(StrDup(2, " ") & "</g>")

                    Case "Circle"
                      Dim oCir As AcDb.Circle = sEnt
                      Dim sStr As String = "<circle "
                      sStr &= "cx='" & SupExtExtents3d.RelativeX(oMex, oCir.Center, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "cy='" & SupExtExtents3d.RelativeY(oMex, oCir.Center, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "r='" & oCir.Radius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "stroke='" & sClr & "' stroke-width='1' fill='none' />"
                      sRdr.WriteLine(StrDup(2, " ") & sStr.Replace("'", Chr(34)))

                    ' rx and ry take the major and minor radii. The rotation is the negated angle
                    ' of the major axis in degrees about the center, e.g. a major axis along (0,1)
                    ' gives rotate(-90 ...).
                    Case "Ellipse"
                      Dim oElp As AcDb.Ellipse = sEnt
                      Dim sStr As String = "<ellipse "
                      sStr &= "cx='" & SupExtExtents3d.RelativeX(oMex, oElp.Center, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "cy='" & SupExtExtents3d.RelativeY(oMex, oElp.Center, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "rx='" & oElp.MajorRadius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "ry='" & oElp.MinorRadius.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "transform='rotate(" & (-Math.Atan2(oElp.MajorAxis.Y, oElp.MajorAxis.X) * 180 / Math.PI).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " " & SupExtExtents3d.RelativeX(oMex, oElp.Center, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " " & SupExtExtents3d.RelativeY(oMex, oElp.Center, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & ")' "
                      sStr &= "stroke='" & sClr & "' stroke-width='1' fill='none' />"
                      sRdr.WriteLine(StrDup(2, " ") & sStr.Replace("'", Chr(34)))

                    Case "Line"
                      Dim oLin As AcDb.Line = sEnt
                      Dim sStr As String = "<line "
                      sStr &= "x1='" & SupExtExtents3d.RelativeX(oMex, oLin.StartPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "y1='" & SupExtExtents3d.RelativeY(oMex, oLin.StartPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "x2='" & SupExtExtents3d.RelativeX(oMex, oLin.EndPoint, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "y2='" & SupExtExtents3d.RelativeY(oMex, oLin.EndPoint, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "stroke='" & sClr & "' stroke-width='1' />"
                      sRdr.WriteLine(StrDup(2, " ") & sStr.Replace("'", Chr(34)))

                    ' DBText is first turned into MText, so both text kinds go through the same
                    ' MText-to-polyline conversion and are grouped like block output.
                    Case "DBText", "MText"

                      ' Explode Text In To Polylines
                      Dim arLin As List(Of AcDb.Polyline)
                      If TypeOf sEnt Is AcDb.MText Then
                        arLin = SupExtText.ToPolylines(DirectCast(sEnt, AcDb.MText))
                      Else
                        arLin = SupExtText.ToPolylines(SupExtText.ToMtext(DirectCast(sEnt, AcDb.DBText)))
                      End If

                      ' Write Comment To Show Block
                      sRdr.WriteLine(StrDup(2, " ") & "<g id=" & Chr(34) & DotNetSupp.GenDateTime.DateTimeKey(Nothing) & Chr(34) & ">")

                      ' Classify The Points
                      For Each oLin As AcDb.Polyline In arLin

                        ' Get The Points
                        Dim arPts As List(Of Point3d) = SupExtCurve.Points(oLin)

                        ' Assign Type
                        Dim bClo As Boolean = SupExtEntity.IsClosed(oLin)
                        Dim sPtr As String = IIf(bClo, "<polygon", "<polyline")
                        sPtr &= " points='"
                        For iPtr As Integer = 0 To arPts.Count - 1
                          Dim sPnt As Point3d = arPts.Item(iPtr)
                          sPtr &= IIf(iPtr > 0 And iPtr < arPts.Count, " ", "")
                          sPtr &= SupExtExtents3d.RelativeX(oMex, sPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                          sPtr &= SupExtExtents3d.RelativeY(oMex, sPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                        Next
                        sPtr &= "' stroke='" & sClr & "' stroke-width='1' fill='none' />"
                        sRdr.WriteLine(StrDup(4, " ") & sPtr.Replace("'", Chr(34)))

                      Next

                      ' Write Comment To Show Block
                      sRdr.WriteLine(StrDup(2, " ") & "</g>")

                    Case "DBPoint"
                      Dim oDbp As AcDb.DBPoint = sEnt
                      Dim sStr As String = "<circle "
                      sStr &= "cx='" & SupExtExtents3d.RelativeX(oMex, oDbp.Position, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "cy='" & SupExtExtents3d.RelativeY(oMex, oDbp.Position, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      ' Points become circles of radius PDSIZE × 0.5 × scale, e.g. PDSIZE 2 with
                      ' scale 10 gives r=10.
                      sStr &= "r='" & dFac.ToString("F3", Globalization.CultureInfo.InvariantCulture) & "' "
                      sStr &= "stroke='" & sClr & "' stroke-width='1' fill='none' />"
                      sRdr.WriteLine(StrDup(2, " ") & sStr.Replace("'", Chr(34)))

                    ' Lightweight polylines with any bulge become an SVG path of line and arc
                    ' commands; those without bulges become a polyline or polygon point list.
                    Case "Polyline"
                      Dim oPly As AcDb.Polyline = sEnt

                      ' Get Vert List
                      Dim arVrt As List(Of Vertex3d) = GenFigures.GetData(sEnt)

                      ' Test For Bulges
                      If Vertex3dList.HasBulges(arVrt) Then

                        ' Close The Figure
                        If oPly.Closed Then arVrt.Add(arVrt.Item(0))

                        ' Define This Path
                        Dim sStr As String = "<path d='"

                        ' Define Path Size
                        Dim dWth As Double = Math.Max(oPly.ConstantWidth * oPdr.Value * 0.1, 1)

                        ' Define Bulge And Path
                        Dim dBlg As Double = arVrt.Item(0).Bulge
                        ' Each segment uses the bulge stored on its starting vertex. dBlg carries
                        ' the previous vertex's bulge into the next iteration.
                        Dim dRad As Double

                        ' Process Each Vertex
                        sStr &= "M "
                        ' A closed polyline had its first vertex appended again, so the loop also
                        ' emits the closing segment with the last vertex's bulge before " Z" is
                        ' added.
                        sStr &= SupExtExtents3d.RelativeX(oMex, arVrt.Item(0).Point, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                        sStr &= SupExtExtents3d.RelativeY(oMex, arVrt.Item(0).Point, True).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                        For iVrt As Integer = 1 To arVrt.Count - 1
                          Dim avVrt As Vertex3d = arVrt.Item(iVrt)
                          If dBlg = 0 Then

                            ' Define This Vertex
                            sStr &= "L "
                            sStr &= SupExtExtents3d.RelativeX(oMex, avVrt.Point, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                            sStr &= SupExtExtents3d.RelativeY(oMex, avVrt.Point, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)

                          Else

                            ' Get Distance And Radius
                            Dim dDst As Double = SupExtPoint3d.DistanceTo(arVrt.Item(iVrt - 1).Point, arVrt.Item(iVrt).Point, False)
                            ' A bulge is tan(θ/4), so atan(|b|)·2 is half the included angle and
                            ' the radius is half the chord divided by its sine. Example: bulge 1
                            ' with a 10-unit chord gives sin(90°)=1 and a radius of 5.
                            dRad = Math.Abs((dDst / 2) / Math.Sin(Math.Atan(Math.Abs(dBlg)) * 2))

                            ' Define Arc To Path
                            sStr &= "A " & dRad.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " " & dRad.ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                            ' An absolute bulge above 1 means the arc spans more than 180 degrees,
                            ' so the large-arc flag is set. A positive bulge writes sweep 0 and a
                            ' negative bulge writes sweep 1.
                            sStr &= "0 " & IIf(Math.Abs(dBlg) > 1, "1 ", "0 ") & IIf(dBlg > 0, "0 ", "1 ")
                            sStr &= SupExtExtents3d.RelativeX(oMex, avVrt.Point, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                            sStr &= SupExtExtents3d.RelativeY(oMex, avVrt.Point, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)

                          End If

                          ' Bump The Pntr
                          sStr &= IIf(iVrt < arVrt.Count - 1, " ", "")
                          ' Saved after the segment is written, so the next segment uses this
                          ' vertex's bulge.
                          dBlg = avVrt.Bulge

                        Next

                        ' Close The Pline If Necessary
                        sStr &= IIf(oPly.Closed, " Z", "")

                        ' Close The Tag
                        sStr &= "' " & "stroke='" & sClr & "' stroke-width='" & dWth.ToString("F1", Globalization.CultureInfo.InvariantCulture) & "' fill='none' />"

                        ' Write This Entry
                        sRdr.WriteLine(StrDup(2, " ") & sStr.Replace("'", Chr(34)))

                      Else

                        ' Get The Points
                        Dim arPts As List(Of Point3d) = SupExtEntity.Points(sEnt, 0.0)

                        ' Assign Type
                        Dim bClo As Boolean = SupExtEntity.IsClosed(sEnt)
                        Dim sPtr As String = IIf(bClo, "<polygon", "<polyline")
                        sPtr &= " points='"
                        For iPtr As Integer = 0 To arPts.Count - 1
                          Dim sPnt As Point3d = arPts.Item(iPtr)
                          sPtr &= IIf(iPtr > 0 And iPtr < arPts.Count, " ", "")
                          sPtr &= SupExtExtents3d.RelativeX(oMex, sPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                          sPtr &= SupExtExtents3d.RelativeY(oMex, sPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                        Next
                        sPtr &= "' stroke='" & sClr & "' stroke-width='1' fill='none' />"
                        sRdr.WriteLine(StrDup(2, " ") & sPtr.Replace("'", Chr(34)))

                      End If

                    ' Solids are always written as a filled polygon in the entity's own color.
                    Case "Solid"
                      Dim arPts As List(Of Point3d) = SupExtEntity.Points(sEnt, 0.0)
                      Dim sPtr As String = "<polygon points='"
                      For iPtr As Integer = 0 To arPts.Count - 1
                        Dim sPnt As Point3d = arPts.Item(iPtr)
                        sPtr &= IIf(iPtr > 0 And iPtr < arPts.Count, " ", "")
                        sPtr &= SupExtExtents3d.RelativeX(oMex, sPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                        sPtr &= SupExtExtents3d.RelativeY(oMex, sPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                      Next
                      sPtr &= "' stroke='" & sClr & "' stroke-width='1' fill='" & sClr & "' />"
                      sRdr.WriteLine(StrDup(2, " ") & sPtr.Replace("'", Chr(34)))

                    Case "Spline"
                      Dim oSpl As AcDb.Spline = sEnt
                      ' Unlike the other branches, splines pass the scale factor to
                      ' SupExtEntity.Points instead of 0.0.
                      Dim arPts As List(Of Point3d) = SupExtEntity.Points(oSpl, oPdr.Value)
                      Dim bClo As Boolean = SupExtEntity.IsClosed(sEnt)
                      Dim sPtr As String = IIf(bClo, "<polygon", "<polyline")
                      sPtr &= " points='"
                      For iPtr As Integer = 0 To arPts.Count - 1
                        Dim sPnt As Point3d = arPts.Item(iPtr)
                        sPtr &= IIf(iPtr > 0 And iPtr < arPts.Count, " ", "")
                        sPtr &= SupExtExtents3d.RelativeX(oMex, sPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                        sPtr &= SupExtExtents3d.RelativeY(oMex, sPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                      Next
                      sPtr &= "' stroke='" & sClr & "' stroke-width='1' fill='none' />"
                      sRdr.WriteLine(StrDup(2, " ") & sPtr.Replace("'", Chr(34)))

                    ' Any other selected type (e.g. old-style POLYLINE, MLINE) is written as a
                    ' point list from SupExtEntity.Points, as a polygon when closed and as a
                    ' polyline otherwise.
                    Case Else

                      ' Collect The Entity Directly
                      Dim arPts As List(Of Point3d) = SupExtEntity.Points(sEnt, 0.0)
                      Dim bClo As Boolean = SupExtEntity.IsClosed(sEnt)
                      Dim sPtr As String = IIf(bClo, "<polygon", "<polyline")
                      sPtr &= " points='"
                      For iPtr As Integer = 0 To arPts.Count - 1
                        Dim sPnt As Point3d = arPts.Item(iPtr)
                        sPtr &= IIf(iPtr > 0 And iPtr < arPts.Count, " ", "")
                        sPtr &= SupExtExtents3d.RelativeX(oMex, sPnt, False).ToString("F3", Globalization.CultureInfo.InvariantCulture) & " "
                        sPtr &= SupExtExtents3d.RelativeY(oMex, sPnt, True).ToString("F3", Globalization.CultureInfo.InvariantCulture)
                      Next
                      sPtr &= "' stroke='" & sClr & "' stroke-width='1' fill='none' />"
                      sRdr.WriteLine(StrDup(2, " ") & sPtr.Replace("'", Chr(34)))

                  End Select

                  ' Bump Progress
                  SupExtEditor.ProgressBump(SupExtEditor.ActEdt)

                Next

                ' End The Progress Meter
                SupExtEditor.ProgressStop(SupExtEditor.ActEdt)

                ' Close The Transaction
                iTrn.Abort()

              End Using

              ' Close The File
              sRdr.WriteLine("</svg>")
              ' The closing </svg> is written after the transaction has been aborted; only the
              ' file output remains.
              sRdr.Close()

            End Using

          End If

        End Using

      End If

    End If

  End Sub

#End Region

End Module
