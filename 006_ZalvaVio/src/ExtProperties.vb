' Converts drawing entities into ADO.NET tables and writes edited tables back to the entities.
' PropertyDetails reads one entity into a dictionary whose keys have the form "Name|Type|Access",
' and that key format is the contract the other routines share. GetDataSet turns those
' dictionaries into one typed DataTable per object class, and GetProperties flattens one entity
' into name/text pairs. PutDataSet reverses the export: it finds each row's entity by its Handle
' column, sets writable properties through reflection and CallByName, then reports counts and
' reselects the changed objects. DxfNameDict is a separate lookup from class name to DXF name.
Imports System.Reflection
Imports DotNetSupp
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.BoundaryRepresentation
Imports Teigha.GraphicsInterface
Imports Teigha.Runtime


Public Module ExtProperties
    ''' <summary>
    '''     Get a data set from a selection set of objects.
    ''' </summary>
    ''' <param name="OidLst">List of objects Ids.</param>
    Public Function GetDataSet(OidLst As List(Of ObjectId)) As DataSet
        ' The data set is named after the active drawing, upper-cased with the extension removed,
        ' so "Site.dwg" becomes "SITE".
        Dim DwgNam As String = SupExtEditor.DwgName(SupExtEditor.ActEdt()).ToUpper.Replace(".DWG", "")
        Dim ObjDs As New DataSet(DwgNam)

        ' Objects are processed in list order, so the rows of each table follow the order of their
        ' ObjectIds in OidLst.
        For Each oid As ObjectId In OidLst
            '******************************************
            Dim Prpy As Dictionary(Of String, Object)
            Dim ObjTab As DataTable = Nothing
            ' The runtime class name, such as "AcDbLine", becomes the table name; PutDataSet later
            ' skips rows whose handle resolves to an object of a class other than the table they
            ' sit in.
            Dim ObjCls As String = oid.ObjectClass.Name
            Prpy = PropertyDetails(oid)
            ' One table per class: the first object of a class creates it and later objects of the
            ' same class append rows to it.
            If Not ObjDs.Tables.Contains(ObjCls) Then
                ObjTab = ObjDs.Tables.Add(ObjCls)
            Else
                ObjTab = ObjDs.Tables(ObjCls)
            End If
            For Each kvp As KeyValuePair(Of String, Object) In Prpy
                ' Each key splits into column name, type letter and access flag; "Center.X|D|RW"
                ' gives a Double column named "Center.X" whose Caption is "RW". PutDataSet reads
                ' that caption back to decide whether a column may be written.
                Dim KeyStr As String() = kvp.Key.Split("|"c)
                Dim KeyLst As New List(Of String)(KeyStr)
                ' Columns are added on demand, so an object that brings a new key, such as a block
                ' attribute tag not seen before in that class, widens the table and earlier rows
                ' hold DBNull in that column.
                If Not ObjTab.Columns.Contains(KeyLst(0)) Then
                    Dim DatCol As New DataColumn
                    DatCol.ColumnName = KeyLst(0)
                    Select Case KeyLst(1)
                        Case "B"
                            DatCol.DataType = GetType(Boolean)
                        Case "D"
                            DatCol.DataType = GetType(Double)
                        Case "I"
                            DatCol.DataType = GetType(Integer)
                        Case "S"
                            DatCol.DataType = GetType(String)
                    End Select
                    DatCol.Caption = KeyLst(2)
                    ObjTab.Columns.Add(DatCol)
                End If
            Next
            ' This is the same table as ObjTab; a fresh row is added and filled by column name, so
            ' the order of the dictionary entries does not matter here.
            Dim DatTab As DataTable = ObjDs.Tables(ObjCls)
            Dim DatRow As DataRow = DatTab.Rows.Add
            For Each kvp As KeyValuePair(Of String, Object) In Prpy
                Dim KeyStr As String() = kvp.Key.Split("|"c)
                Dim KeyLst As New List(Of String)(KeyStr)
                DatRow(KeyLst(0)) = kvp.Value
            Next
        Next
        Return ObjDs
    End Function
    ''' <summary>
    '''     Get properties from one object.
    ''' </summary>
    ''' <param name="OidVal">Object Id.</param>
    Public Function GetProperties(OidVal As ObjectId) As Dictionary(Of String, String)
        ' Same data as GetDataSet gives for a single object, but keyed by the bare property name
        ' and with every value turned into text.
        Dim PrpCol As New Dictionary(Of String, String)

        Dim PrpDic As Dictionary(Of String, Object) = PropertyDetails(OidVal)
        For Each Prp As KeyValuePair(Of String, Object) In PrpDic
            ' Drops the type and access parts of the key, so "Radius|D|RW" becomes "Radius".
            Dim PrpNam As String = Prp.Key.SplitFirst("|")
            Dim PrpVal As String = Prp.Value.ToString
            PrpCol.Add(PrpNam, PrpVal)
        Next
        Return PrpCol
    End Function
    ''' <summary>
    '''     Copy data set into exteneded object properties.
    ''' </summary>
    ''' <param name="DatSet">Data set.</param>
    Public Function PutDataSet(DatSet As DataSet) As Boolean
        ' ChgCnt counts changed property values, TotCnt counts rows matched to an object, and
        ' OidLst gathers the objects that changed so they can be selected at the end.
        Dim ChgCnt As Integer
        Dim OidLst As New List(Of ObjectId)
        Dim TotCnt As Integer
        Dim Prpt As Boolean = False
        Dim DatTab As DataTable
        Dim DatRow As DataRow
        For Each DatTab In DatSet.Tables
            ' Only tables that carry a Handle column can be mapped back to drawing objects; other
            ' tables are ignored.
            If DatTab.Columns.Contains("Handle") Then
                For Each DatRow In DatTab.Rows
                    Dim HanStr As String = DatRow("Handle")
                    Dim Oid As ObjectId = ObjMix2Oid(HanStr)
                    ' A row is applied only if its handle resolves to a valid object whose class
                    ' name equals the table name, so a row placed in the wrong class table is
                    ' skipped.
                    If Oid.IsValid AndAlso Oid.ObjectClass.Name.Equals(DatTab.TableName) Then
                        Dim ObjVal As Entity = Oid.GetObject(OpenMode.ForWrite)
                        ' Reflection gives the entity's public properties by name; the lookup
                        ' below decides which column names map to a real property.
                        Dim PrpInf() As PropertyInfo = ObjVal.GetType.GetProperties
                        Dim PrpDic As New Dictionary(Of String, PropertyInfo)
                        For Each mpi As PropertyInfo In PrpInf
                            PrpDic.Add(mpi.Name, mpi)
                        Next
                        ' The loop starts at column 1 because PropertyDetails always adds Handle
                        ' first, making it column 0 in tables built by GetDataSet.
                        For Col As Integer = 1 To DatTab.Columns.Count - 1
                            Dim ColNam As String = DatTab.Columns(Col).ColumnName
                            ' Columns exported with the "RO" access flag carry that flag as their
                            ' Caption and are never written back.
                            Dim CanUpd As Boolean = IIf(DatTab.Columns(Col).Caption = "RO", False, True)
                            If Not CanUpd Then Continue For
                            Dim PrpNam As String = ColNam
                            Dim XpnNam As String = ""
                            ' A dotted column name splits at its last dot into property and part:
                            ' "Center.X" gives property "Center" with part "X", and "EndAngle.A"
                            ' gives "EndAngle" with part "A", marking a value shown in degrees.
                            If ColNam.Contains(".") Then
                                PrpNam = ColNam.Substring(0, ColNam.LastIndexOf("."))
                                XpnNam = ColNam.Substring(ColNam.LastIndexOf(".") + 1)
                            End If
                            ' Column names with no matching property, such as attribute tags, are
                            ' skipped, and so are properties that reflection reports as read-only.
                            If Not PrpDic.ContainsKey(PrpNam) Then Continue For
                            Dim PrpInfVal As PropertyInfo = PrpDic(PrpNam)
                            If Not PrpInfVal.CanWrite Then Continue For
                            ' The property's type chooses how the cell is converted; columns whose
                            ' property is of another type, such as Boolean, Integer or Scale3d,
                            ' match no case and are left unchanged.
                            Select Case PrpInfVal.PropertyType.Name
                                Case "Double"
                                    ' For a suffixed column the getter is called with the stripped
                                    ' name, so it reads the whole "EndAngle" property and not
                                    ' "EndAngle.A".
                                    Dim OldVal As Double = CallByName(ObjVal, PrpNam, CallType.Get)
                                    Dim NewVal As Double = DatRow(Col)
                                    ' Degree columns go back to radians; a cell of 90 under
                                    ' "Rotation.A" becomes about 1.5708.
                                    NewVal = IIf(XpnNam = "A", NewVal * Math.PI / 180, NewVal)
                                    ' A difference under 0.00001 counts as unchanged, so values
                                    ' that only lost precision in the round trip are neither
                                    ' rewritten nor counted.
                                    If Not NewVal.FuzzEqual(OldVal, 0.00001) Then
                                        ' A block reference's rotation is applied as a turn by the
                                        ' difference about the Z axis through its position: going
                                        ' from 30 to 90 degrees turns the reference by 60 degrees,
                                        ' about 1.0472 radians, through TransformBy rather than by
                                        ' assigning Rotation.
                                        If Oid.ObjectClass.Name = "AcDbBlockReference" AndAlso PrpNam = "Rotation" Then
                                            Dim BrfVal As BlockReference = ObjVal
                                            Dim Ro As Double = NewVal - BrfVal.Rotation
                                            BrfVal.TransformBy(Matrix3d.Rotation(Ro, New Vector3d(0, 0, 1), BrfVal.Position))
                                        Else
                                            CallByName(ObjVal, PrpNam, CallType.Set, NewVal)
                                        End If
                                        CheckAdd(OidLst, Oid)
                                        ChgCnt += 1
                                    End If
                                Case "Point2d"
                                    Dim OldVal As Point2d = CallByName(ObjVal, PrpNam, CallType.Get)
                                    Dim NewVal As New List(Of Double)({OldVal.X, OldVal.Y})
                                    ' The axis letter picks the coordinate to replace: Asc("X") -
                                    ' 88 is 0 and Asc("Y") - 88 is 1, so "Origin.Y" on a hatch
                                    ' overwrites only Y and keeps the current X.
                                    NewVal(Asc(XpnNam) - 88) = DatRow(Col)
                                    Dim NewPt As New Point2d(NewVal(0), NewVal(1))
                                    ' Both points are rounded to five decimals before comparing,
                                    ' so differences below that precision do not trigger a write.
                                    Dim NewPtRnd As Point2d = NewPt.Rounded(5)
                                    Dim OldPtRnd As Point2d = OldVal.Rounded(5)
                                    If Not NewPtRnd.Equals(OldPtRnd) Then
                                        CallByName(ObjVal, PrpNam, CallType.Set, NewPt)
                                        CheckAdd(OidLst, Oid)
                                        ChgCnt += 1
                                    End If
                                Case "Point3d"
                                    Dim OldVal As Point3d = CallByName(ObjVal, PrpNam, CallType.Get)
                                    Dim NewVal As New List(Of Double)({OldVal.X, OldVal.Y, OldVal.Z})
                                    ' Same axis mapping with Z at index 2, since Asc("Z") - 88 is
                                    ' 2 for a column such as "Position.Z".
                                    NewVal(Asc(XpnNam) - 88) = DatRow(Col)
                                    Dim NewPt As New Point3d(NewVal(0), NewVal(1), NewVal(2))
                                    Dim NewPtRnd As Point3d = NewPt.Rounded(5)
                                    Dim OldPtRnd As Point3d = OldVal.Rounded(5)
                                    If Not NewPtRnd.Equals(OldPtRnd) Then
                                        CallByName(ObjVal, PrpNam, CallType.Set, NewPt)
                                        CheckAdd(OidLst, Oid)
                                        ChgCnt += 1
                                    End If
                                Case "String"
                                    ' Strings compare exactly, case included, so any edit to a
                                    ' text, name or layer value is written.
                                    Dim OldVal As String = CallByName(ObjVal, PrpNam, CallType.Get)
                                    Dim NewVal As String = DatRow(Col)
                                    If Not NewVal.Equals(OldVal) Then
                                        CallByName(ObjVal, PrpNam, CallType.Set, NewVal)
                                        CheckAdd(OidLst, Oid)
                                        ChgCnt += 1
                                    End If
                            End Select
                        Next
                        ' Update is called once per matched object after all of its columns,
                        ' whether or not anything changed.
                        ObjVal.Update()
                        TotCnt += 1
                    End If
                Next
            End If
        Next
        ' Reports how many rows matched an object and how many individual values changed; one
        ' object with three edited columns adds one to the first count and three to the second.
        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS: Total of (" & TotCnt & ") Valid Handles (" & ChgCnt & ") Changes Processed.", True)
        ' Changed objects are left selected so the user can see which ones the update touched.
        If OidLst.Count > 0 Then SupExtEditor.SetSelection(SupExtEditor.ActEdt(), OidLst)
        ' Returns True only when at least one value changed.
        Prpt = ChgCnt > 0
        Return Prpt
    End Function
    Private Function PropertyDetails(OidVal As ObjectId) As Dictionary(Of String, Object)
        Dim ObjCls As String = OidVal.ObjectClass.Name
        Dim PrpDic As New Dictionary(Of String, Object)
        ' Handle is added first for every class so it becomes column 0 of each table, which the
        ' loop from column 1 in PutDataSet depends on.
        PrpDic.Add("Handle|S|RO", HandleString(OidVal))
        '*****************************************************
        Select Case ObjCls
            Case "AcDbArc"
                Using ArcObj As Arc = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Area|D|RO", ArcObj.Area)
                    PrpDic.Add("Center.X|D|RW", ArcObj.Center.X)
                    PrpDic.Add("Center.Y|D|RW", ArcObj.Center.Y)
                    PrpDic.Add("Center.Z|D|RW", ArcObj.Center.Z)
                    ' Angles are exported in degrees under a ".A" suffix; PutDataSet multiplies by
                    ' pi/180 when it sees that suffix.
                    PrpDic.Add("EndAngle.A|D|RW", Rad2Deg(ArcObj.EndAngle))
                    PrpDic.Add("Radius|D|RW", ArcObj.Radius)
                    PrpDic.Add("StartAngle.A|D|RW", Rad2Deg(ArcObj.StartAngle))
                    PrpDic.Add("Thickness|D|RW", ArcObj.Thickness)
                End Using
            Case "AcDbBlockReference"
                Using BrfObj As BlockReference = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Name|S|RW", BrfObj.Name)
                    PrpDic.Add("Position.X|D|RW", BrfObj.Position.X)
                    PrpDic.Add("Position.Y|D|RW", BrfObj.Position.Y)
                    PrpDic.Add("Position.Z|D|RW", BrfObj.Position.Z)
                    PrpDic.Add("Rotation.A|D|RW", Rad2Deg(BrfObj.Rotation))
                    ' Each attribute becomes a string column named after its upper-cased tag; two
                    ' attributes with the same tag are joined with a space, so tag "REV" with
                    ' texts "A" and "B" gives "A B".
                    Dim Atts As AttributeCollection = BrfObj.AttributeCollection
                    For Each aid As ObjectId In Atts
                        Dim Attr As AttributeReference = aid.GetObject(OpenMode.ForRead)
                        Dim AttrStr As String = Attr.Tag.ToUpper & "|S|RW"
                        If PrpDic.ContainsKey(AttrStr) Then
                            PrpDic(AttrStr) += " " & Attr.TextString
                        Else
                            PrpDic.Add(AttrStr, Attr.TextString)
                        End If
                    Next
                End Using
            Case "AcDbCircle"
                Using CirObj As Circle = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Area|D|RO", CirObj.Area)
                    PrpDic.Add("Center.X|D|RW", CirObj.Center.X)
                    PrpDic.Add("Center.Y|D|RW", CirObj.Center.Y)
                    PrpDic.Add("Center.Z|D|RW", CirObj.Center.Z)
                    PrpDic.Add("Radius|D|RW", CirObj.Radius)
                    PrpDic.Add("Circumference|D|RO", CirObj.Circumference)
                    PrpDic.Add("Diameter|D|RO", CirObj.Diameter)
                    PrpDic.Add("Thickness|D|RW", CirObj.Thickness)
                End Using
            Case "AcDbFace"
                Using FacObj As Face = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("IsPlanar|B|RO", FacObj.IsPlanar)
                End Using
            Case "AcDbHatch"
                Using HatObj As Hatch = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Area|D|RO", HatObj.Area)
                    PrpDic.Add("Annotative|S|RO", HatObj.Annotative.ToString)
                    PrpDic.Add("Elevation|D|RW", HatObj.Elevation)
                    PrpDic.Add("IsPlanar|B|RO", HatObj.IsPlanar)
                    PrpDic.Add("Origin.X|D|RW", HatObj.Origin.X)
                    PrpDic.Add("Origin.Y|D|RW", HatObj.Origin.Y)
                    ' PatternAngle has no ".A" suffix, so unlike the other angles it stays in
                    ' radians in both directions.
                    PrpDic.Add("PatternAngle|D|RW", HatObj.PatternAngle)
                    PrpDic.Add("PatternScale|D|RW", HatObj.PatternScale)
                    PrpDic.Add("PatternName|S|RO", HatObj.PatternName)
                    PrpDic.Add("PatternType|S|RO", HatObj.PatternType.ToString)
                End Using
            Case "AcDbLeader"
                Using LeaObj As Leader = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("StartPoint.X|D|RW", LeaObj.StartPoint.X)
                    PrpDic.Add("StartPoint.Y|D|RW", LeaObj.StartPoint.Y)
                    PrpDic.Add("StartPoint.Z|D|RW", LeaObj.StartPoint.Z)
                End Using
            Case "AcDbLine"
                Using LinObj As Line = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Angle.A|D|RO", Rad2Deg(LinObj.Angle))
                    PrpDic.Add("Length|D|RO", LinObj.Length)
                    PrpDic.Add("StartPoint.X|D|RW", LinObj.StartPoint.X)
                    PrpDic.Add("StartPoint.Y|D|RW", LinObj.StartPoint.Y)
                    PrpDic.Add("StartPoint.Z|D|RW", LinObj.StartPoint.Z)
                    PrpDic.Add("EndPoint.X|D|RW", LinObj.EndPoint.X)
                    PrpDic.Add("EndPoint.Y|D|RW", LinObj.EndPoint.Y)
                    PrpDic.Add("EndPoint.Z|D|RW", LinObj.EndPoint.Z)
                    PrpDic.Add("Thickness|D|RW", LinObj.Thickness)
                End Using
            Case "AcDbMline"
                Using MliObj As Mline = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Closed|B|RW", MliObj.IsClosed)
                    PrpDic.Add("NumberOfVertices|I|RO", MliObj.NumberOfVertices)
                    PrpDic.Add("Scale|D|RW", MliObj.Scale)
                End Using
            Case "AcDbMLeader"
                Using MliObj As MLeader = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("ArrowSize|D|RW", MliObj.ArrowSize)
                    PrpDic.Add("BlockScale.X|D|RW", MliObj.BlockScale.X)
                    PrpDic.Add("BlockScale.Y|D|RW", MliObj.BlockScale.Y)
                    PrpDic.Add("BlockScale.Z|D|RW", MliObj.BlockScale.Z)
                    PrpDic.Add("TextHeight|D|RW", MliObj.TextHeight)
                    PrpDic.Add("TextLocation.X|D|RW", MliObj.TextLocation.X)
                    PrpDic.Add("TextLocation.Y|D|RW", MliObj.TextLocation.Y)
                    PrpDic.Add("TextLocation.Z|D|RW", MliObj.TextLocation.Z)
                End Using
            Case "AcDbMText"
                Using MtxObj As MText = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("ActualHeight|D|RO", MtxObj.ActualHeight)
                    PrpDic.Add("ActualWidth|D|RO", MtxObj.ActualWidth)
                    PrpDic.Add("Attachment|I|RW", MtxObj.Attachment)
                    PrpDic.Add("Contents|S|RW", MtxObj.Contents)
                    PrpDic.Add("Height|D|RW", MtxObj.Height)
                    PrpDic.Add("Location.X|D|RW", MtxObj.Location.X)
                    PrpDic.Add("Location.Y|D|RW", MtxObj.Location.Y)
                    PrpDic.Add("Location.Z|D|RW", MtxObj.Location.Z)
                    PrpDic.Add("Rotation.A|D|RW", Rad2Deg(MtxObj.Rotation))
                    PrpDic.Add("Text|S|RO", MtxObj.Text)
                    PrpDic.Add("Width|D|RW", MtxObj.Width)
                End Using
            Case "AcDbPoint"
                Using PntObj As DBPoint = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Position.X|D|RW", PntObj.Position.X)
                    PrpDic.Add("Position.Y|D|RW", PntObj.Position.Y)
                    PrpDic.Add("Position.Z|D|RW", PntObj.Position.Z)
                    PrpDic.Add("Thickness|D|RW", PntObj.Thickness)
                End Using
            Case "AcDbPolyline"
                Using PolObj As Polyline = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Area|D|RO", PolObj.Area)
                    PrpDic.Add("Closed|B|RW", PolObj.Closed)
                    PrpDic.Add("ConstantWidth|D|RW", PolObj.ConstantWidth)
                    PrpDic.Add("Elevation|D|RW", PolObj.Elevation)
                    ' Marked RW, but PutDataSet writes it only if reflection reports the property
                    ' as writable.
                    PrpDic.Add("Length|D|RW", PolObj.Length)
                    PrpDic.Add("NumberOfVertices|I|RO", PolObj.NumberOfVertices)
                    PrpDic.Add("Plinegen|B|RW", PolObj.Plinegen)
                    PrpDic.Add("Thickness|D|RW", PolObj.Thickness)
                End Using
            Case "AcDb2dPolyline"
                Using Pol2Obj As Polyline2d = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Area|D|RO", Pol2Obj.Area)
                    PrpDic.Add("Closed|B|RW", Pol2Obj.Closed)
                    PrpDic.Add("ConstantWidth|D|RW", Pol2Obj.ConstantWidth)
                    PrpDic.Add("Elevation|D|RW", Pol2Obj.Elevation)
                    PrpDic.Add("Length|D|RO", Pol2Obj.Length)
                    PrpDic.Add("Thickness|D|RW", Pol2Obj.Thickness)
                End Using
            Case "AcDb3dPolyline"
                Using Pol3Obj As Polyline3d = OidVal.GetObject(OpenMode.ForRead)
                    ' A 3D polyline reports an area only when it is closed, computed from its
                    ' vertex points; an open one gets 0.0.
                    PrpDic.Add("Area|D|RO", IIf(Pol3Obj.Closed, Pol3Obj.Points(-1).Area(), 0.0))
                    PrpDic.Add("Length|D|RO", Pol3Obj.Length)
                End Using
            Case "AcDbPolygonMesh"

            Case "AcDbRasterImage"
                Using RimObj As RasterImage = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Position.X|D|RW", RimObj.Position.X)
                    PrpDic.Add("Position.Y|D|RW", RimObj.Position.Y)
                    PrpDic.Add("Position.Z|D|RW", RimObj.Position.Z)
                    PrpDic.Add("Brightness|D|RW", RimObj.Brightness)
                    PrpDic.Add("Contrast|D|RW", RimObj.Contrast)
                    PrpDic.Add("Fade|D|RW", RimObj.Fade)
                    PrpDic.Add("Height|D|RW", RimObj.Height)
                    PrpDic.Add("ImageHeight|D|RW", RimObj.ImageHeight)
                    PrpDic.Add("ImageTransparency|B|RW", RimObj.ImageTransparency)
                    PrpDic.Add("ImageWidth|D|RW", RimObj.ImageWidth)
                    PrpDic.Add("IsClipped|B|RW", RimObj.IsClipped)
                    PrpDic.Add("Name|S|RW", RimObj.Name)
                    PrpDic.Add("Path|S|RW", RimObj.Path)
                    ' As with PatternAngle, this rotation stays in radians because its name lacks
                    ' the ".A" suffix.
                    PrpDic.Add("Rotation|D|RW", RimObj.Rotation)
                    PrpDic.Add("Scale.X|D|RW", RimObj.Scale.X)
                    PrpDic.Add("Scale.Y|D|RW", RimObj.Scale.Y)
                    PrpDic.Add("ShowImage|B|RW", RimObj.ShowImage)
                    PrpDic.Add("Width|D|RW", RimObj.Width)
                End Using
            Case "AcDbSpline"
                Using SplObj As Spline = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Area|D|RO", SplObj.Area)
                    PrpDic.Add("Closed|B|RO", SplObj.Closed)
                    PrpDic.Add("Degree|D|RO", SplObj.Degree)
                    PrpDic.Add("IsPlanar|B|RO", SplObj.IsPlanar)
                    PrpDic.Add("IsRational|B|RO", SplObj.IsRational)
                    PrpDic.Add("NumControlPoints|I|RO", SplObj.NumControlPoints)
                End Using
            Case "AcDbTable"
                Using TabObj As Table = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("Position.X|D|RW", TabObj.Position.X)
                    PrpDic.Add("Position.Y|D|RW", TabObj.Position.Y)
                    PrpDic.Add("Position.Z|D|RW", TabObj.Position.Z)
                    PrpDic.Add("Height|D|RW", TabObj.Height)
                    PrpDic.Add("Rotation.A|D|RW", Rad2Deg(TabObj.Rotation))
                    PrpDic.Add("BreakEnabled|B|RW", TabObj.BreakEnabled)
                End Using
            Case "AcDbText"
                Using TxtObj As DBText = OidVal.GetObject(OpenMode.ForRead)
                    PrpDic.Add("AlignmentPoint.X|D|RW", TxtObj.AlignmentPoint.X)
                    PrpDic.Add("AlignmentPoint.Y|D|RW", TxtObj.AlignmentPoint.Y)
                    PrpDic.Add("AlignmentPoint.Z|D|RW", TxtObj.AlignmentPoint.Z)
                    PrpDic.Add("Position.X|D|RW", TxtObj.Position.X)
                    PrpDic.Add("Position.Y|D|RW", TxtObj.Position.Y)
                    PrpDic.Add("Position.Z|D|RW", TxtObj.Position.Z)
                    PrpDic.Add("Height|D|RW", TxtObj.Height)
                    PrpDic.Add("Rotation.A|D|RW", Rad2Deg(TxtObj.Rotation))
                    PrpDic.Add("TextString|S|RW", TxtObj.TextString)
                End Using
        End Select
        '*****************************************************
        Using EntObj As Entity = OidVal.GetObject(OpenMode.ForRead)
            PrpDic.Add("Layer|S|RW", EntObj.Layer)
        End Using
        Return PrpDic
    End Function
    ''' <summary>
    '''     Object name to Dxf name.
    ''' </summary>
    Public Function DxfNameDict() As Dictionary(Of String, String)
        ' Builds a fresh map from runtime class names to DXF entity names on each call. It covers
        ' more classes than PropertyDetails reads, and several classes share one DXF name, so the
        ' map cannot be inverted: AcDb2dPolyline, AcDb3dPolyline and AcDbPolygonMesh all give
        ' "POLYLINE", while AcDbPolyline gives "LWPOLYLINE".
        Dim DxfNamDct As New Dictionary(Of String, String)
        DxfNamDct.Add("AcDbArc", "ARC")
        DxfNamDct.Add("AcDbBlockReference", "INSERT")
        DxfNamDct.Add("AcDbCircle", "CIRCLE")
        DxfNamDct.Add("AcDbFace", "3DFACE")
        DxfNamDct.Add("AcDbFcf", "TOLERANCE")
        DxfNamDct.Add("AcDbGeoPositionMarker", "POSITIONMARKER")
        DxfNamDct.Add("AcDbHatch", "HATCH")
        DxfNamDct.Add("AcDbLeader", "LEADER")
        DxfNamDct.Add("AcDbLine", "LINE")
        DxfNamDct.Add("AcDbMLeader", "MULTILEADER")
        DxfNamDct.Add("AcDbMline", "MLINE")
        DxfNamDct.Add("AcDbMText", "MTEXT")
        DxfNamDct.Add("AcDbPoint", "POINT")
        DxfNamDct.Add("AcDbPolyline", "LWPOLYLINE")
        DxfNamDct.Add("AcDb2dPolyline", "POLYLINE")
        DxfNamDct.Add("AcDb3dPolyline", "POLYLINE")
        DxfNamDct.Add("AcDbPolygonMesh", "POLYLINE")
        DxfNamDct.Add("AcDbRasterImage", "IMAGE")
        DxfNamDct.Add("AcDbRegion", "REGION")
        DxfNamDct.Add("AcDbSpline", "SPLINE")
        DxfNamDct.Add("AcDbTrace", "TRACE")
        DxfNamDct.Add("AcDbTable", "ACAD_TABLE")
        DxfNamDct.Add("AcDbText", "TEXT")
        DxfNamDct.Add("AeccDbAlignment", "AECC_ALIGNMENT")
        DxfNamDct.Add("AeccDbCatchmentArea", "AECC_CATCHMENT")
        DxfNamDct.Add("AeccDbCogoPoint", "AECC_COGO_POINT")
        DxfNamDct.Add("AeccDbFace", "AECC_PARCEL")
        DxfNamDct.Add("AeccDbFeatureLine", "AECC_FEATURE_LINE")
        DxfNamDct.Add("AeccDbFitting", "AECC_FITTING")
        DxfNamDct.Add("AeccDbPipe", "AECC_PIPE")
        DxfNamDct.Add("AeccDbPressurePipe", "AECC_PRESSUREPIPE")
        DxfNamDct.Add("AeccDbSampleLine", "AECC_SAMPLE_LINE")
        DxfNamDct.Add("AeccDbStructure", "AECC_STRUCTURE")
        ' All six dimension classes map to the single DXF name "DIMENSION", so the dimension
        ' subtype cannot be recovered from the result.
        DxfNamDct.Add("AcDb2LineAngularDimension", "DIMENSION")
        DxfNamDct.Add("AcDb3PointAngularDimension", "DIMENSION")
        DxfNamDct.Add("AcDbAlignedDimension", "DIMENSION")
        DxfNamDct.Add("AcDbOrdinateDimension", "DIMENSION")
        DxfNamDct.Add("AcDbRadialDimension", "DIMENSION")
        DxfNamDct.Add("AcDbRotatedDimension", "DIMENSION")
        Return DxfNamDct
    End Function
End Module
