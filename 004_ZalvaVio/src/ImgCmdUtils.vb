' Implements the raster-image commands of the program: aligning, scaling, rotating and clipping
' image references, raising crossing geometry above images in draw order, turning a windowed image
' region into a block of coloured squares, clipboard transfer, bitmap filters, PDF output,
' world-file placement, listing and purging definitions. Most commands prompt through ActEdt and
' work on ActDbs inside one transaction that they commit at the end. Shared private helpers supply
' common steps: GetOrSelectImage picks the target image, PromptKeywordInput turns a typed keyword
' into an exception that DrawObjects catches, and ReadWorldFile splits a world file into lines.
' Processor uses NewImageName and PostImageUpdate to get a fresh file per edit and to record every
' file name in AppSupport.AppImgDic under the definition's ObjectId.
Imports System.Drawing
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Shapes

Public Module ImgCmdUtils

#Region "Supporting Structures"

    ''' <summary>Custom structure to hold image data for processing</summary>
    Private Structure ImgIndType
        Dim ArrInd As Integer 'INDEX POSITION IN ARRAY (LEFT->RIGHT, TOP->BOTTOM)
        Dim RefOid As ObjectId 'RASTER IMAGE OBJECTID
        Dim RefWid As Double 'RASTER IMAGE WIDTH
        Dim RefHgt As Double 'RASTER IMAGE HEIGHT
        ''' <summary>
        ''' CompImgInd orders two of these structures by this point alone: higher Y first, then
        ''' smaller X, and points within 0.5 in both coordinates rank equal.
        ''' </summary>
        Dim InsPnt As Point3d 'INSERT POINT
        Dim FilNam As String 'FILENAME
    End Structure

#End Region 'Supporting Structures

#Region "Supporting Procedures"

    ''' <summary>
    ''' Returns the direction of the vector from BegPnt to EndPnt in radians, measured by
    ''' AngleOnPlane on the world XY plane (normal +Z). Example: BegPnt (2,2,0) and EndPnt (2,5,0)
    ''' give the vector (0,3,0) and an angle of π/2. WorldInsert and WorldMakeDwgs pass the result
    ''' to PolarPoint.
    ''' </summary>
    Private Function AngleFromX(ByVal BegPnt As Point3d,
                                   ByVal EndPnt As Point3d) As Double

        Dim OrgPnt As New Point3d(0, 0, 0)
        Dim BasPnt As Point3d = OrgPnt
        Dim UseNrm As Vector3d = New Vector3d(0, 0, 1)
        Dim UsePln As New Plane(BasPnt, UseNrm)

        Dim UseVec As Vector3d = EndPnt - BegPnt
        Dim UsAng As Double = UseVec.AngleOnPlane(UsePln)

        Return UsAng

    End Function

    ''' <summary>
    ''' Looks up the program registered to edit files with extension ChkExt, which is passed without
    ''' its leading period. It returns that program's path, or an empty string when any step fails.
    ''' Two registry reads are chained: HKEY_CLASSES_ROOT\.ext gives the file-type name, and that
    ''' name's shell\edit\command default value gives the command line. The command line is then cut
    ''' down to the program part. LaunchEditor calls this and treats an empty result as no editor.
    ''' </summary>
    Private Function ApplicationForExtension(ByVal ChkExt As String) As String

        'INITIALIZE
        Dim AppSupCmd As String = ""

        ' Every failure in this block lands in the empty Catch and leaves AppSupCmd empty. A
        ' missing key makes OpenSubKey return Nothing, so the next member call throws. A command
        ' line without the quote-space-quote separator makes IndexOf return -1, so Substring
        ' throws.
        Try

            'ADD LEADING PERIOD
            Dim ExtWrd As String = "." & ChkExt

            'GET NAME FOR EXTENSION
            Dim ClsKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
            Dim ExtKey As Microsoft.Win32.RegistryKey = ClsKey.OpenSubKey(ExtWrd)
            ' The key's default value (Nothing as the value name) holds the file-type name that
            ' the shell verbs are stored under.
            Dim ExtNam As String = ExtKey.GetValue(Nothing).ToString

            'GET EDIT COMMAND FOR NAME
            ExtKey.Close()
            ' Only the edit verb is read. A type that registers an open verb but no edit verb ends
            ' in the Catch and yields an empty string.
            Dim CmdKey As Microsoft.Win32.RegistryKey = ClsKey.OpenSubKey(ExtNam & "\shell\edit\command")
            Dim CmdWrd As String = CmdKey.GetValue(Nothing).ToString
            CmdKey.Close()

            'SET COMMAND WORD
            CmdWrd = CmdWrd.Replace(Chr(34) & Chr(32) & Chr(34), Chr(34) & "|" & Chr(34))
            ' The quote-space-quote pair between the quoted program and its quoted argument has
            ' just become quote-bar-quote, so once every quote is dropped the bar is the only
            ' divider. Example: "C:\Tools\editor.exe" "%1" becomes "C:\Tools\editor.exe"|"%1",
            ' then C:\Tools\editor.exe|%1, and the next line keeps C:\Tools\editor.exe.
            CmdWrd = CmdWrd.Replace(Chr(34), "")
            CmdWrd = CmdWrd.Substring(0, CmdWrd.IndexOf("|"))
            ' Trim removes spaces left around the program path, for example a space that stood
            ' before the first quote in the registry value.
            AppSupCmd = CmdWrd.Trim

        Catch
        End Try

        Return AppSupCmd

    End Function

    ''' <summary>
    ''' Comparison for sorting image records into reading order: top row first, then left to right
    ''' within a row. Y values that FuzzEqual accepts at tolerance 0.5 count as one row. Example: A
    ''' at (10,20) and B at (5,20.3) share a row; A's X is larger, so the checks fall through to 1
    ''' and B sorts before A.
    ''' </summary>
    Private Function CompImgInd(ByVal ImgOne As ImgIndType,
                                ByVal ImgTwo As ImgIndType) As Integer

        'EQUAL
        If DotNetSupp.GenDouble.FuzzEqual(ImgOne.InsPnt.Y, ImgTwo.InsPnt.Y, 0.5) AndAlso DotNetSupp.GenDouble.FuzzEqual(ImgOne.InsPnt.X, ImgTwo.InsPnt.X, 0.5) Then
            ' Both coordinates agree within tolerance, so the two records rank equal.
            Return 0
        End If

        'Y GREATER
        If ImgOne.InsPnt.Y > ImgTwo.InsPnt.Y Then
            ' A higher Y means an upper row, which comes first.
            Return -1
        End If

        'Y EQUAL AND X LESS
        If DotNetSupp.GenDouble.FuzzEqual(ImgOne.InsPnt.Y, ImgTwo.InsPnt.Y, 0.5) AndAlso ImgOne.InsPnt.X < ImgTwo.InsPnt.X Then
            ' Same row within tolerance and a smaller X, so this record is further left and comes
            ' first. Every remaining case, a lower row or the same row further right, falls to the
            ' final return.
            Return -1
        End If

        'LESS 
        Return 1

    End Function

    ''' <summary>
    ''' Builds a time-stamped sibling path for an image file, in the same folder and with the same
    ''' extension, so an edited bitmap can be written without overwriting the file it came from. An
    ''' earlier stamp is removed first. If the name's last period is followed by exactly 16
    ''' characters that IsNumeric accepts, that tail is dropped before the new DateTimeKey stamp is
    ''' added. Processor calls this for every image it changes.
    ''' </summary>
    Public Function NewImageName(ByVal OrgFil As String) As String

        'INITIALIZE
        Dim RetFil As String

        'SPLIT SOURCE
        Dim SrcDir As String = Path.GetDirectoryName(OrgFil)
        Dim SrcNam As String = Path.GetFileNameWithoutExtension(OrgFil)
        Dim SrcExt As String = Path.GetExtension(OrgFil)

        'REMOVE DATE/TIME SUFFIX FROM SOURCE (rightmost number of specific length starting with period)
        If SrcNam.Contains(".") Then
            ' Takes the text after the last period of the bare name, where an earlier stamp from
            ' this function sits; the extension was already split off above.
            Dim DtmSix As String = SrcNam.Substring(SrcNam.LastIndexOf(".") + 1)
            If IsNumeric(DtmSix) Then
                If DtmSix.Length = 16 Then
                    ' Replace removes every occurrence of the period plus that tail. Example:
                    ' C:\img\site.1234567890123456.png has SrcNam site.1234567890123456; the
                    ' 16-character numeric tail matches and SrcNam becomes site. A tail of another
                    ' length, such as in site.42, is kept.
                    SrcNam = SrcNam.Replace("." & DtmSix, "")
                End If
            End If
        End If

        'CONSTRUCT NEW FILE NAME AND PATH
        RetFil = SrcDir & "\" & SrcNam & "." & DotNetSupp.GenDateTime.DateTimeKey(Nothing) & SrcExt

        ' The result is the folder, the cleaned name, a period, the DateTimeKey stamp and the
        ' original extension. A stamp of 16 numeric characters would be stripped again by a later
        ' call, so stamps replace one another rather than pile up.
        Return RetFil

    End Function

    ''' <summary>
    ''' Returns the ObjectId of the image a command should work on, or ObjectId.Null when there is
    ''' none or the user cancels; callers test IsValid before going on. When the drawing holds
    ''' exactly one IMAGE entity, it is taken without a prompt. Otherwise the user picks one, and
    ''' the pick is limited to RasterImage and its subclasses.
    ''' </summary>
    Private Function GetOrSelectImage() As ObjectId

        'INITIALIZE
        Dim RetVal As ObjectId = ObjectId.Null

        'CONSTRUCT FILTER FOR ENTITIES
        Dim SelFltTvs As New List(Of TypedValue)
        ' The IMAGE entity-type filter makes SelectAll return only raster images, so the count
        ' below is the number of images in the whole drawing.
        SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
        Dim SelFlt As New SelectionFilter(SelFltTvs.ToArray)

        'SELECT IMAGES FIRST
        Dim SelRes As PromptSelectionResult = ActEdt.SelectAll(SelFlt)
        ' Any status other than OK, such as when no image matches, is reported in a message box
        ' and leaves the result Null.
        If SelRes.Status = PromptStatus.OK Then

            'GET ALL IMAGES
            Dim SelIds As New List(Of ObjectId)(SelRes.Value.GetObjectIds)

            'SELECT
            If SelIds.Count = 1 Then
                EchoString(ActEdt, "DS> Drawing Contains Only One Image, Selection Automatic.", True)
                RetVal = SelIds(0)
            Else
                Dim PmtEntOpt As New PromptEntityOptions("" & vbLf & "DS> Select Image: ")
                PmtEntOpt.SetRejectMessage("" & vbLf & "DS> Selection Error !")
                ' True as the second argument also admits classes derived from RasterImage. Other
                ' picks get the reject message instead of being accepted.
                PmtEntOpt.AddAllowedClass(GetType(RasterImage), True)
                Dim PmtEntRes As PromptEntityResult = ActEdt.GetEntity(PmtEntOpt)
                ' A cancelled or failed pick leaves RetVal Null.
                If PmtEntRes.Status = PromptStatus.OK Then
                    RetVal = PmtEntRes.ObjectId
                End If
            End If

        Else 'NO IMAGES SELECTED ERROR 

            MsgBox("Current Drawing Contains No Images", MsgBoxStyle.Information, "RasterWorks")

        End If

        Return RetVal

    End Function

    ''' <summary>
    ''' Returns the point HorDis away from BasPnt in direction UseAng, in radians from the X axis in
    ''' the XY plane, and keeps BasPnt's Z. Example: base (1,1,4), angle π/2 and distance 2 give
    ''' (1,3,4), since cos is 0 and sin is 1.
    ''' </summary>
    Private Function PolarPoint(ByVal BasPnt As Point3d,
                                ByVal UseAng As Double,
                                ByVal HorDis As Double) As Point3d

        Dim Delt_X As Double = HorDis * Math.Cos(UseAng)
        Dim Delt_Y As Double = HorDis * Math.Sin(UseAng)

        Dim NewPnt As New Point3d(BasPnt.X + Delt_X,
                                  BasPnt.Y + Delt_Y,
                                  BasPnt.Z)

        Return NewPnt

    End Function

    ''' <summary>
    ''' Records NewFil in AppSupport.AppImgDic under the definition's ObjectId. On first use it
    ''' creates the entry, tagged with the current drawing's DwgGuid. Processor calls this twice per
    ''' image: first with the file the definition points at, then with the new file it is about to
    ''' write. As a result the entry lists the files the definition has used.
    ''' </summary>
    Public Sub PostImageUpdate(ByVal DefOid As ObjectId, ByVal NewFil As String)

        'ID|(TIMESTAMP|FILENAME)
        Dim DicDat As AppSupport.ImgDicType = Nothing

        'ADD NEW ENTRY TO DICTIONARY FOR REFERENCE
        If Not AppSupport.AppImgDic.ContainsKey(DefOid) Then
            ' A new entry starts its file list with just NewFil.
            DicDat.DwgSig = ActEdt.DwgGuid
            DicDat.FilLst = New List(Of String)(New String() {NewFil})
            AppSupport.AppImgDic.Add(DefOid, DicDat)

            'UPDATE EXISTING ENTRY
        Else
            ' An existing entry is read, its file list is passed with NewFil to CheckAdd, and the
            ' entry is stored back under the same key.
            DicDat = AppSupport.AppImgDic.Item(DefOid)
            DotNetSupp.GenStrings.CheckAdd(DicDat.FilLst, NewFil)
            AppSupport.AppImgDic.Item(DefOid) = DicDat
        End If

    End Sub

    ''' <summary>
    ''' Handler for the KeywordInput event of the selection prompt in DrawObjects. It throws an
    ''' AutoCAD runtime exception that carries ErrorStatus.OK and the keyword text as its message,
    ''' which ends the GetSelection call at once. DrawObjects' Catch recognises a keyword by that OK
    ''' status and reads which keyword it was from the end of the message.
    ''' </summary>
    Private Sub PromptKeywordInput(ByVal sender As Object, ByVal e As SelectionTextInputEventArgs)
        Throw New Autodesk.AutoCAD.Runtime.Exception(ErrorStatus.OK, e.Input)
    End Sub

    ''' <summary>Read contents of World File into List of type String</summary>
    Private Function ReadWorldFile(ByVal FilNam As String) As List(Of String)

        'INITIALIZE RETURN
        Dim RetVal As New List(Of String)

        'READ ALL FILE CONTENTS
        Dim FilTxt As String = File.ReadAllText(FilNam)

        'ADD TO RETURN DEPENDING ON CONTENT
        If InStr(FilTxt, vbCrLf) Then 'CARRIAGE RETURN AND LINE FEED
            ' With Windows line ends the text is split at CR only, so every line after the first
            ' keeps its LF at the front. The callers apply Trim and convert each item. A file with
            ' no line break matches neither test and returns an empty list, and Item(0) in the
            ' callers then throws.
            RetVal.AddRange(FilTxt.Split(vbCr))
        ElseIf InStr(FilTxt, vbLf) Then 'LINE FEED ONLY
            ' Text with bare line feeds splits at LF. A trailing line end adds one last empty
            ' item.
            RetVal.AddRange(FilTxt.Split(vbLf))
        End If

        'RETURN
        Return RetVal

    End Function

#End Region 'Supporting Procedures

#Region "Planer Commands"

    ''' <summary>
    ''' Moves, scales and rotates the selected images so that a picked base point and reference
    ''' point land on two new points, a two-point alignment. Optionally it raises every object
    ''' crossing each moved image to the top of the draw order. The prompts come in a fixed order
    ''' (base, reference, new base, new reference, float choice, image selection), and a cancel at
    ''' any of them ends the command with no change. Scale and rotation are computed once from the
    ''' two point pairs and applied to every selected image.
    ''' </summary>
    Public Sub AlignFloat()

        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'SET
            ActEdt.SetCommandHelp("")

            'GET BASIC POINT
            Dim BasOpt As New PromptPointOptions("" & vbCrLf & "DS> Image Base Point:")
            Dim BasRes As PromptPointResult = ActEdt.GetPoint(BasOpt)
            If BasRes.Status = PromptStatus.OK Then

                'GET REFERENCE POINT
                Dim RefOpt As New PromptPointOptions("" & vbCrLf & "DS> Image Reference Point:")
                Dim RefRes As PromptPointResult = ActEdt.GetPoint(RefOpt)
                If RefRes.Status = PromptStatus.OK Then

                    'GET NEW BASIC POINT
                    Dim NewOpt As New PromptPointOptions("" & vbCrLf & "DS> New Base Point:")
                    Dim NewRes As PromptPointResult = ActEdt.GetPoint(NewOpt)
                    If NewRes.Status = PromptStatus.OK Then

                        'GET NEW REFERENCE POINT
                        Dim RthOpt As New PromptPointOptions("" & vbCrLf & "DS> New Reference Point:")
                        Dim RthRes As PromptPointResult = ActEdt.GetPoint(RthOpt)
                        If RthRes.Status = PromptStatus.OK Then

                            'CONSTRUCT KEYWORD OPTIONS
                            Dim FltRes As PromptResult
                            Dim FltOpt As New PromptKeywordOptions("" & vbCrLf & "DS> Float Geometry:")
                            FltOpt.Keywords.Add("Yes")
                            FltOpt.Keywords.Add("No")
                            ' Yes is the default, so pressing Enter floats geometry. The answer is
                            ' read later through StringResult.
                            FltOpt.Keywords.Default = "Yes"
                            FltRes = ActEdt.GetKeywords(FltOpt)
                            If FltRes.Status = PromptStatus.OK Then

                                'SELECT IMAGES FIRST
                                Dim SelFlt As SelectionFilter
                                Dim SelVal As PromptSelectionResult
                                Dim SelFltTvs As New List(Of TypedValue)
                                SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
                                ActEdt.WriteMessage("" & vbLf & "DS> Select Images to Process ...")
                                SelFlt = New SelectionFilter(SelFltTvs.ToArray)
                                SelVal = ActEdt.GetSelection(SelFlt)
                                If SelVal.Status = PromptStatus.OK Then

                                    'LOCALS
                                    Dim SclFac As Double
                                    ' Starts at zero degrees; both branches below overwrite it.
                                    Dim UsDlt As Double = 0.0 'RESET ANGLE
                                    ' The vector from the old base to the new base is the
                                    ' translation applied first to each image.
                                    Dim LocDlt As Vector3d = BasRes.Value.GetVectorTo(NewRes.Value)

                                    'CALCULATE SCALE FACTOR
                                    Dim BasLen As Double = DistanceTo(BasRes.Value, RefRes.Value, False)
                                    Dim NewLen As Double = DistanceTo(NewRes.Value, RthRes.Value, False)
                                    ' Example: base and reference 10 apart and new base and new
                                    ' reference 25 apart give SclFac 2.5. A zero BasLen makes the
                                    ' Double division give infinity or NaN.
                                    SclFac = NewLen / BasLen

                                    'CALCULATE ROTATION ANGLE
                                    Dim OldWrk As Point3d = New Point3d
                                    ' A positive result from PntIntDirDir selects the three-point
                                    ' angle at OldWrk between the old and new reference points.
                                    ' Any other result falls back to the difference of the two
                                    ' line azimuths.
                                    If PntIntDirDir(BasRes.Value, RefRes.Value, NewRes.Value, RthRes.Value, OldWrk) > 0 Then
                                        UsDlt = Angle3P(OldWrk, RefRes.Value, RthRes.Value, False)
                                    Else
                                        ' 360 is added to each azimuth before AzimuthNormal is
                                        ' applied, and the two normalised values are subtracted.
                                        ' The result is treated as degrees, since ToRadians
                                        ' converts it when the rotation is built.
                                        Dim Bas_Azm As Double = Azimuth(BasRes.Value, RefRes.Value) + 360
                                        Dim Nxt_Azm As Double = Azimuth(NewRes.Value, RthRes.Value) + 360
                                        UsDlt = (DotNetSupp.GenMath.AzimuthNormal(Bas_Azm) - DotNetSupp.GenMath.AzimuthNormal(Nxt_Azm))
                                    End If

                                    'TRANSFORM
                                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                                        'DECLARE HOLDERS
                                        Dim LftSrt As New List(Of ObjectId)

                                        'GET MODELSPACE BLOCK RECORD AND DRAW ORDER TABLE
                                        Dim CurBlk As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                                        ' The model-space draw-order table is opened for write
                                        ' here because the float step reorders objects in it after
                                        ' the loop.
                                        Dim CurDwt As DrawOrderTable = ActTrn.GetObject(CurBlk.DrawOrderTableId, OpenMode.ForWrite)

                                        'PROCESS IMAGES (MOVE FIRST)
                                        For Each CurOid As ObjectId In SelVal.Value.GetObjectIds

                                            'OPEN IMAGE AND TRANSFORM
                                            Dim CurImg As RasterImage = CurOid.GetObject(OpenMode.ForWrite)
                                            ' The order matters: the displacement first brings the
                                            ' old base onto the new base. Scaling and rotating
                                            ' about NewRes.Value afterwards therefore pivot on the
                                            ' point that was the old base. Scaling or rotating
                                            ' first would pivot on a point away from the image's
                                            ' base and shift it off target.
                                            CurImg.TransformBy(Matrix3d.Displacement(LocDlt))
                                            CurImg.TransformBy(Matrix3d.Scaling(SclFac, NewRes.Value))
                                            ' Rotates about the world Z axis through the new base
                                            ' point, with the degree angle UsDlt converted to
                                            ' radians.
                                            CurImg.TransformBy(Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(UsDlt),
                                                                                 New Vector3d(0, 0, 1),
                                                                                 NewRes.Value))

                                            'CHECK FOR FLOATER
                                            If FltRes.StringResult = "Yes" Then

                                                'GET CORNERS
                                                Dim ImgCrn As List(Of Point3d) = CurImg.Corners

                                                'FILTER
                                                Dim InsFlt As SelectionFilter
                                                Dim InsVal As PromptSelectionResult
                                                Dim InsFltTvs As New List(Of TypedValue)
                                                ' DXF code 0 with * matches every entity type, so
                                                ' all objects crossing the image outline are
                                                ' collected.
                                                InsFltTvs.Add(New TypedValue(0, "*"))
                                                InsFlt = New SelectionFilter(InsFltTvs.ToArray)

                                                'GET OBJECTS CROSSING IMAGE
                                                InsVal = ActEdt.SelectCrossingPolygon(ImgCrn.ToCollection, InsFlt)
                                                ' The crossing polygon is built from the corners
                                                ' after the transform, so objects are found at the
                                                ' image's new position.
                                                If InsVal.Status = PromptStatus.OK Then
                                                    For Each MovObj In InsVal.Value.GetObjectIds
                                                        ' The image always crosses its own outline, so it is
                                                        ' left out. CheckAdd collects the ids from all
                                                        ' images into one list, and one MoveToTop call after
                                                        ' the loop raises them all.
                                                        If Not MovObj.Equals(CurOid) Then
                                                            LftSrt.CheckAdd(MovObj)
                                                        End If
                                                    Next
                                                End If

                                            End If

                                        Next

                                        'FLOAT GEOMETRY (MOVE ON TOP)
                                        If FltRes.StringResult = "Yes" AndAlso LftSrt.Count > 0 Then CurDwt.MoveToTop(LftSrt.ToCollection)

                                        'COMMIT
                                        ActTrn.Commit()
                                    End Using
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Turns a windowed region of an image into a block built from coloured squares, one per run of
    ''' equal-coloured pixels, and inserts it once over the window. The region is saved to a
    ''' temporary PNG and read back as a bitmap. Transparent pixels become white, and pixels close
    ''' to white get no square. Block geometry uses pixel units, with rows running down the negative
    ''' Y axis. The single insert is scaled by drawing units per pixel so that it covers the window
    ''' exactly.
    ''' </summary>
    Public Sub Block()

        'SET
        ActEdt.SetCommandHelp("")

        'GET IMAGE
        Dim ImgOid As ObjectId = GetOrSelectImage()
        ' An invalid id means no image in the drawing or a cancelled pick, and the command ends.
        If ImgOid.IsValid Then

            'GET FIRST CORNER
            Dim StrOpt As New PromptPointOptions("" & vbCrLf & "DS> First Corner): ")
            Dim StrRes As PromptPointResult = ActEdt.GetPoint(StrOpt)
            If StrRes.Status = PromptStatus.OK Then

                'GET SECOND CORNER
                Dim EndOpt As New PromptCornerOptions("" & vbCrLf & "DS> Other Corner): ", StrRes.Value)
                Dim EndRes As PromptPointResult = ActEdt.GetCorner(EndOpt)
                If EndRes.Status = PromptStatus.OK Then

                    'LOCALS
                    Dim UsScl As Double = 0.0
                    ' The two corners are combined into min/max extents, so the window may be
                    ' picked from any corner.
                    Dim WndExt As New Extents3d
                    WndExt.AddPoint(StrRes.Value)
                    WndExt.AddPoint(EndRes.Value)

                    'BLOCK NAME AND ANONYMOUS BLOCK COMMENT
                    Dim BlkNam As String = DotNetSupp.GenDateTime.DateTimeKey(Nothing)
                    ' Comment text that marks the shared anonymous unit-square block, so later
                    ' runs find and reuse it instead of creating another.
                    Dim AnoFil As String = "ImageBind Pixel"

                    'TRANSACTION
                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                        'GET MODEL SPACE
                        Dim CurBlk As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

                        'GET BLOCK TABLE
                        Dim BlkTab As BlockTable = ActDbs.BlockTableId.GetObject(OpenMode.ForWrite)

                        'OPEN IMAGE AND DEFINITON (FOR READ ONLY)
                        Dim ImgOld As RasterImage
                        ImgOld = ImgOid.GetObject(OpenMode.ForRead)
                        Dim DefOld As RasterImageDef = ImgOld.ImageDefId.GetObject(OpenMode.ForRead)

                        'CREATE UPPER LEFT AND LOWER RIGHT PIXEL POINTS
                        Dim UprLft As Point = SupExtRasterRef.PixelCoord(ImgOld, New Point3d(WndExt.MinPoint.X, WndExt.MaxPoint.Y, 0))
                        Dim LwrRgt As Point = SupExtRasterRef.PixelCoord(ImgOld, New Point3d(WndExt.MaxPoint.X, WndExt.MinPoint.Y, 0))

                        '///////////////////////////////////////////
                        Dim TmpFil As String 'CREATE TEMPORARY FILE
                        TmpFil = Path.GetTempPath & "\" & "tempfile.png"
                        ' SaveRegion writes the image pixels under WndExt to TmpFil. Because the
                        ' file name is fixed, each run overwrites the previous temporary file.
                        SupExtRasterRef.SaveRegion(ImgOld, WndExt, TmpFil, True)
                        ' ImgWid and ImgHgt are the pixel size of the saved region and bound every
                        ' pixel loop below.
                        Using ImgTem As System.Drawing.Bitmap = DotNetSupp.GenImage.LoadByStream(TmpFil)
                            Dim ImgWid As Integer = ImgTem.Width
                            Dim ImgHgt As Integer = ImgTem.Height
                            '///////////////////////////////////////////

                            'ACCESS CURRENT PIXELS
                            Using StrLkb As New DotNetSupp.LockedBitmap(ImgTem)

                                'RESET ANONYMOUS BLOCK RECORD AND OBJECTID
                                Dim AnoRec As BlockTableRecord
                                ' Stays Null unless the search below finds an anonymous block
                                ' whose Comments equal AnoFil.
                                Dim AnoOid As ObjectId = ObjectId.Null

                                'IF THE BLOCK DOES EXIST THEN GET IT BACK
                                For Each TmpOid As ObjectId In BlkTab
                                    AnoRec = TmpOid.GetObject(OpenMode.ForRead)
                                    If AnoRec.IsAnonymous Then
                                        If AnoRec.Comments = AnoFil Then
                                            AnoOid = AnoRec.ObjectId : Exit For
                                        End If
                                    End If
                                Next

                                'IF THE ANONYMOUS BLOCK RECORD DOES NOT EXIST THEN ADD A NEW ONE WITH UNIT SQUARE
                                If AnoOid = ObjectId.Null Then
                                    Using AnoTmp As New BlockTableRecord()
                                        ' The *U name asks the database to assign the next
                                        ' anonymous block name when the record is added to the
                                        ' table.
                                        AnoTmp.Name = "*U"
                                        AnoTmp.Comments = AnoFil
                                        ' The record is added to the block table and the
                                        ' transaction before the Solid is appended, so it already
                                        ' belongs to the database when it receives its entity.
                                        BlkTab.Add(AnoTmp)
                                        ActTrn.AddNewlyCreatedDBObject(AnoTmp, True)
                                        AnoOid = AnoTmp.ObjectId

                                        'ADD UNIT SQUARE
                                        Dim Sol As New Solid(New Point3d(0, 0, 0),
                                                             New Point3d(1, 0, 0),
                                                             New Point3d(0, -1, 0),
                                                             New Point3d(1, -1, 0))
                                        ' The Solid covers x 0 to 1 and y 0 to -1, hanging right
                                        ' of and below its insertion point, like a pixel whose
                                        ' top-left corner is that point. ColorIndex 0 is ByBlock,
                                        ' so each insert shows the colour set on the reference
                                        ' itself.
                                        Sol.ColorIndex = 0
                                        AnoTmp.AppendEntity(Sol)
                                        ActTrn.AddNewlyCreatedDBObject(Sol, True)
                                    End Using
                                End If

                                'START DRAWING OF UNIT SQUARES
                                Dim TmpDte As Date = Now
                                ' Colour tolerance for IsSimilar: pixels this close to white count
                                ' as background and get no square.
                                Dim ToTrn As Byte = 20
                                Dim IsSta As Integer = 0
                                EchoString(ActEdt, "DS> Building Block Definition ... ", False)
                                DotNetSupp.GenSystem.DoEvents()

                                'GO DO IT
                                Using BlkRec As New BlockTableRecord

                                    'CREATE A BLOCK TABLE RECORD AND VISIBLE SUB-ENTITIES
                                    BlkRec.Name = BlkNam
                                    ' The block takes the DateTimeKey stamp as its name, and
                                    ' BlkTab(BlkNam) finds it by that name when the insert is
                                    ' made.
                                    BlkTab.Add(BlkRec)
                                    ActTrn.AddNewlyCreatedDBObject(BlkRec, True)

                                    'REMOVE ALL TRANSPARENT
                                    For TmpRow As Integer = 0 To ImgHgt - 1
                                        For TmpCol As Integer = 0 To ImgWid - 1
                                            ' Pixels with alpha 0 are made white first, so the
                                            ' white test below skips them whatever RGB values they
                                            ' hold.
                                            If StrLkb.GetPixel(TmpCol, TmpRow).A = 0 Then StrLkb.SetPixel(TmpCol, TmpRow, Color.White)
                                        Next
                                    Next

                                    'OPEN BLOCK AND DRAW
                                    For GetRow As Integer = 0 To ImgHgt - 1
                                        For GetCol As Integer = 0 To ImgWid - 1

                                            'GET CURRENT PIXEL COLOR
                                            Dim StrPxl As Color = StrLkb.GetPixel(GetCol, GetRow)

                                            'PROCEED IF NOT SIMILAR TO WHITE SURFACE
                                            If Not DotNetSupp.GenColor.IsSimilar(StrPxl, Color.White, ToTrn) Then

                                                'RESET BOX HEIGHT AND WIDTH (IN PIXELS) AND SCALE
                                                Dim ScaLenXax As Integer = 1
                                                Dim ScaLenYax As Integer = 1

                                                'FOR FIRST PASS ONLY... GET MAX WIDTH (IN PIXELS) AND THEN SCALE
                                                If IsSta = 0 Then

                                                    'GET MAXIMUM WIDTH
                                                    If (GetCol < ImgWid - 1) AndAlso (StrLkb.GetPixel(GetCol + 1, GetRow) = StrPxl) Then
                                                        ' Extends the run to the right while pixels match
                                                        ' the start colour exactly. Each pixel taken is
                                                        ' whitened so the outer loop later passes it as
                                                        ' background. The start pixel itself is left
                                                        ' unchanged, since the loop has already reached it.
                                                        For EndCol As Integer = GetCol + 1 To ImgWid - 1
                                                            If StrLkb.GetPixel(EndCol, GetRow) = StrPxl Then
                                                                ScaLenXax += 1
                                                                StrLkb.SetPixel(EndCol, GetRow, Color.White)
                                                            Else
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If

                                                    'NOW GET MAXIMUM HEIGHT
                                                    If ScaLenXax > 1 AndAlso (GetRow < ImgHgt - 1) Then
                                                        ' Grows the run downward one row at a time, but only
                                                        ' for runs wider than one pixel. A row joins only
                                                        ' when all ScaLenXax pixels under the run match the
                                                        ' colour, and those pixels are then whitened. The
                                                        ' first row that differs anywhere stops the growth.
                                                        For EndRow As Integer = GetRow + 1 To ImgHgt - 1
                                                            Dim ColCnt As Integer = 0
                                                            For TmpCol As Integer = GetCol To GetCol + ScaLenXax - 1
                                                                If StrLkb.GetPixel(TmpCol, EndRow) = StrPxl Then
                                                                    ColCnt += 1
                                                                Else : Exit For
                                                                End If
                                                            Next
                                                            ' Example: a run of 4 red pixels in row 3, columns 5
                                                            ' to 8. Row 4 is red in columns 5 to 8, and row 5 is
                                                            ' blue at column 6. Row 4 joins with ColCnt 4, row 5
                                                            ' stops the growth, giving ScaLenXax 4 and ScaLenYax
                                                            ' 2.
                                                            If ColCnt = ScaLenXax Then
                                                                For TmpCol As Integer = GetCol To GetCol + ScaLenXax - 1
                                                                    StrLkb.SetPixel(TmpCol, EndRow, Color.White)
                                                                Next
                                                                ScaLenYax += 1
                                                            Else : Exit For
                                                            End If
                                                        Next
                                                    End If

                                                End If

                                                'DRAW FIRST TWO INSERTS FOR TESTING...
                                                If IsSta < 2 Then

                                                    'INSERT UNIT SQUARE
                                                    Dim BlkPnt As New Point3d(CDbl(GetCol), CDbl(-GetRow), 0)
                                                    Using BlkRef As New BlockReference(BlkPnt, AnoOid)
                                                        ' System2Color converts the pixel colour into an
                                                        ' entity colour, which the ByBlock solid inside the
                                                        ' unit square displays.
                                                        BlkRef.Color = System2Color(StrPxl)
                                                        BlkRef.ScaleFactors = New Scale3d(CDbl(ScaLenXax), CDbl(ScaLenYax), 1)
                                                        BlkRec.AppendEntity(BlkRef)
                                                        ActTrn.AddNewlyCreatedDBObject(BlkRef, True)
                                                    End Using

                                                Else 'BUILD INTO BLOCK DEFINITION - BUT DRAW SOLID RATHER THAN BLOCK

                                                    'INSERT UNIT SQUARE (DIRECT WITH POINTS 3D)
                                                    Dim LwrLefOfs As New Point3d(CDbl(GetCol + 0), CDbl(-GetRow + 0), 0)
                                                    Dim LwrRghOfs As New Point3d(CDbl(GetCol + 1), CDbl(-GetRow + 0), 0)
                                                    Dim UprLefOfs As New Point3d(CDbl(GetCol + 0), CDbl(-GetRow - 1), 0)
                                                    Dim UprRghOfs As New Point3d(CDbl(GetCol + 1), CDbl(-GetRow - 1), 0)
                                                    Dim MyoBlk As New Solid(LwrLefOfs, LwrRghOfs, UprLefOfs, UprRghOfs)
                                                    MyoBlk.Color = System2Color(StrPxl)
                                                    BlkRec.AppendEntity(MyoBlk)
                                                    ActTrn.AddNewlyCreatedDBObject(MyoBlk, True)

                                                End If

                                            End If 'NOT SIMILAR TO WHITE

                                        Next 'END COLUMNS
                                    Next 'END ROWS

                                End Using

                                'ADD READY MESSAGE
                                EchoString(ActEdt, "DS> Building Block Definition ... " & Now.Subtract(TmpDte).TotalSeconds.ToString("0.00 Seconds"), True)
                                DotNetSupp.GenSystem.DoEvents()

                                'GET AVERAGE SCALE FACTOR FOR INSERT FROM SOURCE EXTENTS AND PIXEL HEIGHT AND WIDTH
                                Dim SrcExt As Extents3d = WndExt
                                ' Drawing units per pixel in each direction. Example: a window 50
                                ' units wide saved as 200 pixels gives 0.25, so the 200-unit-wide
                                ' block scales back to 50.
                                Dim UsDh_X As Double = SupExtExtents3d.Width(SrcExt) / ImgTem.Width 'ADJUSTED WIDTH
                                Dim UsDh_Y As Double = SupExtExtents3d.Height(SrcExt) / ImgTem.Height 'ADJUSTED HEIGHT
                                ' UsScl averages the two ratios and appears only in the closing
                                ' message; the insert uses the separate X and Y ratios.
                                UsScl = DotNetSupp.GenDouble.DivideBy(DotNetSupp.GenDouble.Add(UsDh_X, UsDh_Y), 2)

                                'CREATE INSERT FOR BLOCK DEFINITION
                                Using BlkIns As New BlockReference(SupExtExtents3d.UpperLeft(WndExt), BlkTab(BlkNam))
                                    ' Inserted at the window's upper-left corner, which matches
                                    ' the block origin at the top-left of pixel (0,0). The insert
                                    ' takes the source image's layer and colour.
                                    BlkIns.SetDatabaseDefaults()
                                    BlkIns.ScaleFactors = New Scale3d(UsDh_X, UsDh_Y, 1)
                                    BlkIns.Layer = ImgOld.Layer
                                    BlkIns.Color = ImgOld.Color
                                    CurBlk.AppendEntity(BlkIns)
                                    ActTrn.AddNewlyCreatedDBObject(BlkIns, True)
                                End Using

                            End Using
                        End Using

                        'REMOVE TEMPORARY FILE
                        File.Delete(TmpFil)

                        'SHOW MESSAGE
                        EchoString(ActEdt, "DS> Committing Transaction ... ", False)
                        DotNetSupp.GenSystem.DoEvents()
                        ActTrn.Commit()
                        EchoString(ActEdt, "DS> Committing Transaction ... Done.", True)
                        DotNetSupp.GenSystem.DoEvents()

                        'MESSAGE TO USER
                        EchoString(ActEdt, "DS> One insert of " & BlkNam & " inserted at windowed location, this insert", True)
                        EchoString(ActEdt, "DS> (scale " & UsScl.ToString("N4") & ") may not appear visible since it overlays exactly.", True)

                    End Using

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clips one picked image to the outline of a second picked entity. The boundary entity's
    ''' points are mapped into the image's pixel space through the inverse of PixelToModelTransform.
    ''' They are then set as a polygonal clip boundary.
    ''' </summary>
    Public Sub BoundClip()


        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'SET COMMAND HELP
            ActEdt.SetCommandHelp("")

            'OPEN
            Dim PmtImgEntOpt As New PromptEntityOptions("" & vbLf & "DS> Select Image:")
            PmtImgEntOpt.SetRejectMessage("" & vbLf & "DS> Selection Error !")
            PmtImgEntOpt.AddAllowedClass(GetType(RasterImage), True)
            Dim PmtImgEntRes As PromptEntityResult = ActEdt.GetEntity(PmtImgEntOpt)
            If PmtImgEntRes.Status = PromptStatus.OK Then

                'OPEN
                Dim PmtBndEntOpt As New PromptEntityOptions("" & vbLf & "DS> Select Boundary:")
                PmtBndEntOpt.SetRejectMessage("" & vbLf & "DS> Selection Error !")
                ' The boundary prompt has no class restriction, so any entity whose points
                ' SupExtEntity.Points can list may serve.
                Dim PmtBndEntRes As PromptEntityResult = ActEdt.GetEntity(PmtBndEntOpt)
                If PmtBndEntRes.Status = PromptStatus.OK Then

                    'MAIN TRANSACTION
                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                        'GET IMAGE AND BOUNDARY
                        Dim CurRef As RasterImage = PmtImgEntRes.ObjectId.GetObject(OpenMode.ForWrite)
                        Dim BndEnt As Entity = PmtBndEntRes.ObjectId.GetObject(OpenMode.ForRead)
                        Dim BndLst As List(Of Point3d) = SupExtEntity.Points(BndEnt, -1)

                        'SET BOUNDARY
                        Dim ClpBnd As New Point2dCollection
                        ' Clip boundaries are held in pixel coordinates, so each model point is
                        ' mapped back through the inverse of the image's pixel-to-model transform.
                        Dim ClpTfm As Matrix3d = CurRef.PixelToModelTransform.Inverse
                        For Each TmpImo As Point3d In BndLst
                            ' Convert2d on a default Plane, the world XY plane, drops Z after the
                            ' transform and gives the 2D pixel position.
                            ClpBnd.Add(TmpImo.TransformBy(ClpTfm).Convert2d(New Plane()))
                        Next
                        CurRef.SetClipBoundary(ClipBoundaryType.Poly, ClpBnd)

                        'COMMIT
                        ActTrn.Commit()
                    End Using
                End If
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Draws a closed polyline in model space along the clip boundary of a picked image, the
    ''' reverse of BoundClip. The stored boundary is in pixel coordinates, so each vertex goes
    ''' through PixelToModelTransform before it becomes a polyline vertex. An unclipped image only
    ''' produces a message, and the transaction commits unchanged.
    ''' </summary>
    Public Sub BoundGen()

        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'SET COMMAND HELP
            ActEdt.SetCommandHelp("")

            'GET IMAGE AND DEFINITION
            Dim PmtEntOpt As New PromptEntityOptions("" & vbLf & "DS> Select Image:")
            PmtEntOpt.SetRejectMessage("" & vbLf & "DS> Selection Error !")
            PmtEntOpt.AddAllowedClass(GetType(RasterImage), True)
            Dim PmtEntRes As PromptEntityResult = ActEdt.GetEntity(PmtEntOpt)
            If PmtEntRes.Status = PromptStatus.OK Then

                'MAIN TRANSACTION
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                    'OPEN MODEL SPACE AND GET IMAGES
                    Dim CurBlk As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                    Dim CurImg As RasterImage = PmtEntRes.ObjectId.GetObject(OpenMode.ForWrite)

                    'CHECK IF ALREADY CLIPPED
                    If CurImg.IsClipped Then

                        'CREATE POLYLINE
                        Dim ImgBnd As List(Of Point3d) = SupExtPoint2d.To3D(SupExtPntCollection.ToList(CurImg.GetClipBoundary))
                        Dim ImgTrn As Matrix3d = CurImg.PixelToModelTransform
                        ' The polyline is created for the boundary's vertex count. Vertices go in
                        ' at indices 0 to Count-1 with zero bulge and zero widths, so every
                        ' segment is straight.
                        Dim NewBnd As New Polyline(ImgBnd.Count)
                        NewBnd.SetDatabaseDefaults(ActDbs)
                        Dim MdsPnt As Point3d
                        For CntIdx As Integer = 0 To ImgBnd.Count - 1
                            MdsPnt = ImgBnd(CntIdx).TransformBy(ImgTrn)
                            NewBnd.AddVertexAt(CntIdx, SupExtPoint3d.To2D(MdsPnt), 0, 0, 0)
                        Next CntIdx
                        NewBnd.Closed = True
                        CurBlk.AppendEntity(NewBnd)
                        ActTrn.AddNewlyCreatedDBObject(NewBnd, True)

                    Else 'NOT CLIPPED

                        'USE BOX TO INDICATE NOT CLIPPED
                        MsgBox("Selected image reference is not clipped.", MsgBoxStyle.Information)

                    End If

                    'COMMIT
                    ActTrn.Commit()
                End Using
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Erases areas of an image's pixels bounded by the selected objects. It uses an ImgEditorObj
    ''' on the chosen image and saves once, after all areas are erased. Objects whose point list has
    ''' two points or fewer are skipped.
    ''' </summary>
    Public Sub ClearAreas()

        'SET
        ActEdt.SetCommandHelp("")

        'GET IMAGE
        Dim ImgOid As ObjectId = GetOrSelectImage()
        If ImgOid.IsValid Then

            'SELECT OBJECTS
            Dim SelFilFlt As SelectionFilter
            Dim SelFilVal As PromptSelectionResult
            Dim SelFilTvs As New List(Of TypedValue)
            ' Code 0 with * accepts any entity type.
            SelFilTvs.Add(New TypedValue(0, "*"))
            ActEdt.WriteMessage("" & vbLf & "DS> Select Objects ...")
            SelFilFlt = New SelectionFilter(SelFilTvs.ToArray)
            SelFilVal = ActEdt.GetSelection(SelFilFlt)
            If SelFilVal.Status = PromptStatus.OK Then

                'LOCALS
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                    ' The editor object is created inside the transaction and disposed before the
                    ' commit. Nothing is erased when IsValid reports it unusable.
                    Using ActIeo As New ImgEditorObj(ImgOid)

                        'CHECK
                        If ActIeo.IsValid Then

                            'INITIALIZE CLEARING POINTS
                            For Each CurOid As ObjectId In SelFilVal.Value.GetObjectIds
                                Dim CurEnt As Entity = CurOid.GetObject(OpenMode.ForRead)
                                Dim CurLst As List(Of Point3d) = SupExtEntity.Points(CurEnt, -1)
                                ' Example: a polyline whose list holds four points is passed on,
                                ' while a two-point line is not.
                                If CurLst.Count > 2 Then ActIeo.EraseArea(CurLst)
                            Next

                            'SAVE
                            ActIeo.Save()
                        End If
                    End Using

                    'COMMIT
                    ActTrn.Commit()
                End Using
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the chosen image definition's bitmap to the Windows clipboard and reports whether the
    ''' clipboard then holds an image. The definition is only read, so the transaction changes
    ''' nothing.
    ''' </summary>
    Public Sub ClipCopy()

        'SET
        ActEdt.SetCommandHelp("")

        'GET IMAGE
        Dim ImgOid As ObjectId = GetOrSelectImage()
        If ImgOid.IsValid Then

            'PERFORM
            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                Dim CurImg As RasterImage = ImgOid.GetObject(OpenMode.ForRead)
                Dim CurDef As RasterImageDef = CurImg.ImageDefId.GetObject(OpenMode.ForRead)

                'COPY DEFINITION BITMAP TO CLIPBOARD
                Dim ClpBmp As Bitmap = SupExtRasterDef.GetBitmap(CurDef)
                ' Clearing first means the ContainsImage check below reflects this copy and not
                ' older clipboard content.
                Clipboard.Clear()
                Clipboard.SetImage(ClpBmp)
                If Clipboard.ContainsImage() Then
                    EchoString(ActEdt, "DS> Selected Image Copied to Clipboard", True)
                Else
                    EchoString(ActEdt, "DS> Error Copying Image to Clipboard !!!", True)
                End If
                ActTrn.Commit()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Writes the clipboard image to a file the user names and inserts it as a new image at a
    ''' picked lower-left point. The scale comes from the DIMSCALE system variable. The file must
    ''' exist before ImageLoad creates the definition, so saving comes before the transaction.
    ''' </summary>
    Public Sub ClipPaste()

        'SET
        ActEdt.SetCommandHelp("")

        'CHECK
        If Clipboard.ContainsImage Then

            'SAVE
            Using SavDlg As New SaveFileDialog()
                SavDlg.Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif"
                SavDlg.Title = "Save Image File"
                If SavDlg.ShowDialog = DialogResult.OK Then

                    'GET INSERTION POINT
                    Dim BasOpt As New PromptPointOptions("" & vbCrLf & "DS> Insertion Point (Lower Left):")
                    Dim BasRes As PromptPointResult = ActEdt.GetPoint(BasOpt)
                    If BasRes.Status = PromptStatus.OK Then

                        'SET FILENAME
                        Dim DtaFil As String = SavDlg.FileName

                        'SET SCALE
                        Dim UsScl As Double = CDbl(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("DIMSCALE"))

                        'SAVE BITMAP
                        Using ClpBmp As Bitmap = Clipboard.GetImage
                            ' The file format follows the extension typed in the dialog, through
                            ' FormatByExt.
                            ClpBmp.Save(SavDlg.FileName, DotNetSupp.GenImage.FormatByExt(Path.GetExtension(DtaFil)))

                            'ADD TO DRAWING
                            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                                Dim CurBlk As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                                Dim NewDef As RasterImageDef = ImageLoad(ActDbs, DtaFil)
                                ' AddImage receives the definition, the picked point and DIMSCALE
                                ' as its scale argument. The message afterwards tells the user to
                                ' adjust the result.
                                Dim NewRef As RasterImage = SupExtBlockRec.AddImage(CurBlk, NewDef, BasRes.Value, UsScl)
                                ActTrn.Commit()
                            End Using

                            'MESSAGE
                            ActEdt.EchoString("DS> Image placed at default value, adjust as needed.", True)

                        End Using
                    End If
                End If
            End Using
        Else

            'ERROR MESSAGE THAT CLIPBOARD DOESNT LOOK LIKE IT HAS AN IMAGE
            ActEdt.EchoString("DS> Clipboard Does Not Appear to Contain an Image !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Replaces the pixels of the chosen image's definition with the clipboard image through
    ''' SetBitmap. The clipboard is checked first, before any image prompt.
    ''' </summary>
    Public Sub ClipUpdate()

        'SET
        ActEdt.SetCommandHelp("")

        'CHECK
        If Clipboard.ContainsImage Then

            'GET IMAGE
            Dim ImgOid As ObjectId = GetOrSelectImage()
            If ImgOid.IsValid Then

                'UPDATE DEFINITION BITMAP
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim CurImg As RasterImage = ImgOid.GetObject(OpenMode.ForRead)
                    Dim CurDef As RasterImageDef = CurImg.ImageDefId.GetObject(OpenMode.ForRead)
                    SupExtRasterDef.SetBitmap(CurDef, CType(Clipboard.GetImage, Bitmap))
                    ActTrn.Commit()
                End Using

                'DISPLAY
                ActEdt.EchoString("DS> Existing Raster Definition Updated.", True)

            End If

        Else

            'ERROR MESSAGE THAT CLIPBOARD DOESNT LOOK LIKE IT HAS AN IMAGE
            ActEdt.EchoString("DS> Clipboard Does Not Appear to Contain an Image !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Repeats a selection prompt that also accepts the keywords COlor and DElete until a selection
    ''' finishes. The selected objects are drawn into the chosen image through
    ''' ImgEditorObj.DrawObjects and, when Delete is on, erased from the drawing. A keyword ends the
    ''' prompt through PromptKeywordInput's exception. The Catch then changes the draw colour or
    ''' toggles Delete, and the loop prompts again with the new settings shown. Both settings are
    ''' read from the registry at the start and written back at the end.
    ''' </summary>
    Public Sub DrawObjects()

        'SET
        ActEdt.SetCommandHelp("")

        'GET IMAGE
        Dim ImgOid As ObjectId = GetOrSelectImage()
        If ImgOid.IsValid Then

            'GET SAVED SETTINGS
            Dim DelBol As Boolean = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "DelObj", True)
            Dim DrwCol As String = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "DrwCol", "Object")

            ' EndSel becomes True only after GetSelection returns without throwing. Any exception,
            ' keyword or not, keeps the loop going.
            Dim EndSel As Boolean = False
            While Not EndSel

                'UPDATE AND ADD OPTIONS
                Dim TmpMsg As String = "DS> "
                TmpMsg = TmpMsg & "Color:" & DrwCol & ",  "
                TmpMsg = TmpMsg & "Delete:" & DelBol.ToString
                ActEdt.EchoString(TmpMsg, True)

                'GET OBJECTS TO BE DRAWN/ERASED
                Try

                    'ADD PROMPT
                    Dim SelPmo As New PromptSelectionOptions()
                    ' The capital letters mark what the user can type (CO, DE). The Catch tests
                    ' the exception message against the upper-case forms COLOR and DELETE.
                    SelPmo.Keywords.Add("COlor")
                    SelPmo.Keywords.Add("DElete")
                    SelPmo.MessageForAdding = ("" & vbLf & "DS> Select Objects or " & SelPmo.Keywords.GetDisplayString(True))
                    SelPmo.MessageForRemoval = ("" & vbLf & "DS> Remove Objects or " & SelPmo.Keywords.GetDisplayString(True))
                    ' The handler is attached for this prompt only and removed after the inner
                    ' Try, so handlers do not pile up across loop passes.
                    AddHandler SelPmo.KeywordInput, AddressOf PromptKeywordInput

                    'BODY OF ROUTINE
                    Try
                        Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(SelPmo)

                        If SelRes.Status = PromptStatus.OK Then
                            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                                'INSERT VECTOR ENTITIES
                                Using ImgOde As New ImgEditorObj(ImgOid)
                                    If ImgOde.IsValid Then
                                        ' Only the first letter of the colour setting (B, O or W)
                                        ' is passed to the editor object.
                                        ImgOde.DrawObjects(New List(Of ObjectId)(SelRes.Value.GetObjectIds), DrwCol.Substring(0, 1))
                                        ImgOde.Save()
                                    End If
                                End Using

                                'DELETE IF DELETE IS ON
                                If DelBol Then
                                    ' Erasing comes after the editor has drawn and saved, in the
                                    ' same transaction, so the objects still exist while they are
                                    ' drawn into the image.
                                    For Each TmpOid As ObjectId In SelRes.Value.GetObjectIds
                                        Dim CurEnt As Entity = TmpOid.GetObject(OpenMode.ForWrite)
                                        CurEnt.Erase()
                                    Next
                                End If

                                'COMMIT
                                ActTrn.Commit()
                            End Using
                        End If

                        'BREAK LOOP
                        EndSel = True

                    Catch Excep As System.Exception

                        'EVALUATE
                        If TypeOf (Excep) Is Autodesk.AutoCAD.Runtime.Exception Then
                            ' ErrorStatus.OK marks the exception thrown by PromptKeywordInput.
                            ' Other exceptions are ignored here, and the prompt comes back on the
                            ' next pass.
                            If CType(Excep, Autodesk.AutoCAD.Runtime.Exception).ErrorStatus = (ErrorStatus.OK) Then
                                Dim ExcTxt As String = Excep.Message
                                If ExcTxt.EndsWith("COLOR") Then
                                    Dim PmtKeyOpt As New PromptKeywordOptions("" & vbCrLf & "DS> Draw Color:")
                                    PmtKeyOpt.Keywords.Add("Black")
                                    PmtKeyOpt.Keywords.Add("Object")
                                    PmtKeyOpt.Keywords.Add("White")
                                    PmtKeyOpt.Keywords.Default = DrwCol
                                    ' AllowNone lets Enter keep the current colour; only an OK or
                                    ' Keyword status replaces DrwCol.
                                    PmtKeyOpt.AllowNone = True
                                    Dim PmtKeyRes As PromptResult = ActEdt.GetKeywords(PmtKeyOpt)
                                    If PmtKeyRes.Status = PromptStatus.OK Or PmtKeyRes.Status = PromptStatus.Keyword Then
                                        DrwCol = PmtKeyRes.StringResult
                                    End If
                                ElseIf ExcTxt.EndsWith("DELETE") Then
                                    ' Each DElete keyword flips the setting, and the status line
                                    ' at the top of the next pass shows the new value.
                                    DelBol = Not (DelBol)
                                End If
                            End If
                        End If
                    End Try

                    'REMOVE PROMPT
                    RemoveHandler SelPmo.KeywordInput, AddressOf PromptKeywordInput

                Catch ex As System.Exception
                    ' Errors outside the inner handler are shown in a message box, and the loop
                    ' prompts again.
                    MsgBox(ex.Message)
                End Try

            End While

            'SAVE SETTINGS
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DelObj", DelBol)
            ' DrwCol is stored as the full keyword, Black, Object or White, so it can serve as the
            ' prompt default next time.
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DrwCol", DrwCol)

        End If

    End Sub

    ''' <summary>
    ''' Saves the windowed part of an image to a new file beside the image's active file. It then
    ''' inserts that file as a new image covering the same window, so the piece lies over the
    ''' original region. The new name is the original name plus a space and a DateTimeKey stamp,
    ''' with the original extension.
    ''' </summary>
    Public Sub Extract()

        'GET IMAGE
        Dim ImgOid As ObjectId = GetOrSelectImage()
        If ImgOid.IsValid Then

            'GET FIRST CORNER
            Dim StrOpt As New PromptPointOptions("" & vbCrLf & "DS> First Corner): ")
            Dim StrRes As PromptPointResult = ActEdt.GetPoint(StrOpt)
            If StrRes.Status = PromptStatus.OK Then

                'GET SECOND CORNER
                Dim EndOpt As New PromptCornerOptions("" & vbCrLf & "DS> Other Corner): ", StrRes.Value)
                Dim EndRes As PromptPointResult = ActEdt.GetCorner(EndOpt)
                If EndRes.Status = PromptStatus.OK Then

                    'CREATE EXTENTS
                    Dim WndExt As New Extents3d
                    WndExt.AddPoint(StrRes.Value)
                    WndExt.AddPoint(EndRes.Value)

                    'GET CURRENT IMAGES
                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                        Dim CurBlk As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                        Dim ImgOld As RasterImage = ImgOid.GetObject(OpenMode.ForRead)
                        Dim DefOld As RasterImageDef = ImgOld.ImageDefId.GetObject(OpenMode.ForRead)

                        'PIXEL COORDINATES (UPPER LEFT AND LOWER RIGHT)
                        Dim SrtCol As Point = SupExtRasterRef.PixelCoord(ImgOld, New Point3d(WndExt.MinPoint.X, WndExt.MaxPoint.Y, 0))
                        Dim EndCol As Point = SupExtRasterRef.PixelCoord(ImgOld, New Point3d(WndExt.MaxPoint.X, WndExt.MinPoint.Y, 0))

                        'SET FILE NAME
                        Dim NewTif As String

                        'SAVE
                        Dim UsFil As String = DefOld.ActiveFileName
                        ' Example: an active file C:\maps\sheet.tif gives C:\maps\sheet followed
                        ' by a space, the DateTimeKey stamp and .tif.
                        NewTif = Path.GetDirectoryName(UsFil) & "\" & Path.GetFileNameWithoutExtension(UsFil)
                        NewTif = NewTif & " " & DotNetSupp.GenDateTime.DateTimeKey(Nothing) & Path.GetExtension(UsFil)
                        SupExtRasterRef.SaveRegion(ImgOld, WndExt, NewTif, True)

                        'NEW RASTER IMAGE AND DEFINITION INSERTED AT ORIGINAL REGION POSITION AND SIZE
                        Dim DefNew As RasterImageDef = ImageLoad(ActDbs, NewTif)
                        ' The new image is placed at the window's lower-left corner with the
                        ' window's width and height.
                        Dim ImgNew As RasterImage = SupExtBlockRec.AddImage(CurBlk, DefNew, SupExtExtents3d.LowerLeft(WndExt),
                                                                            SupExtExtents3d.Width(WndExt),
                                                                            SupExtExtents3d.Height(WndExt))

                        'END OPERATION
                        ActTrn.Commit()
                    End Using
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raises every object that crosses any selected image to the top of the model-space draw
    ''' order, above the images. Crossing objects from all selected images are gathered into one
    ''' list, each image leaving out only itself. They are then moved in a single MoveToTop call.
    ''' </summary>
    Public Sub FloatGeo()

        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'SET
            ActEdt.SetCommandHelp("")

            'FILTER FOR IMAGES
            Dim SelFlt As SelectionFilter
            Dim SelVal As PromptSelectionResult
            Dim SelFltTvs As New List(Of TypedValue)
            SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
            ActEdt.EchoString("DS> Select Images to Float Geometry ...", True)
            SelFlt = New SelectionFilter(SelFltTvs.ToArray)
            SelVal = ActEdt.GetSelection(SelFlt)
            If SelVal.Status = PromptStatus.OK Then

                'LOCALS
                Dim LftSrt As New List(Of ObjectId)
                Dim SelLst As New List(Of ObjectId)(SelVal.Value.GetObjectIds)

                'PROCESS IMAGES
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                    'GET CURRENT BLOCK AND DRAW ORDER TABLE
                    Dim CurBlk As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                    Dim CurDro As DrawOrderTable = ActTrn.GetObject(CurBlk.DrawOrderTableId, OpenMode.ForWrite)

                    'ACROSS ALL SELECTED IMAGES
                    For Each CurOid As ObjectId In SelLst

                        'IDENTIFY CROSSING OBJECTS
                        Dim CurImg As RasterImage = CurOid.GetObject(OpenMode.ForRead)
                        ' The crossing polygon uses the image's corners, so objects that only
                        ' partly overlap the outline are included too.
                        Dim ImgCrn As List(Of Point3d) = CurImg.Corners

                        'FILTER
                        Dim InsFlt As SelectionFilter
                        Dim InsVal As PromptSelectionResult
                        Dim InsFltTvs As New List(Of TypedValue)
                        ' Code 0 with * matches every entity type.
                        InsFltTvs.Add(New TypedValue(0, "*"))
                        InsFlt = New SelectionFilter(InsFltTvs.ToArray)

                        'GET OBJECTS CROSSING IMAGE
                        InsVal = ActEdt.SelectCrossingPolygon(ImgCrn.ToCollection, InsFlt)
                        If InsVal.Status = PromptStatus.OK Then
                            For Each MovObj In InsVal.Value.GetObjectIds
                                If Not MovObj.Equals(CurOid) Then
                                    LftSrt.CheckAdd(MovObj)
                                End If
                            Next
                        End If

                    Next

                    'MOVE
                    If LftSrt.Count > 0 Then CurDro.MoveToTop(LftSrt.ToCollection)

                    'COMMIT
                    ActTrn.Commit()
                End Using
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Places a multi-line MText at the centre of each selected image. The text lists the image
    ''' name, the folder and file name of its active file, and its pixel width and height.
    ''' </summary>
    Public Sub InfoLabel()

        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'SET
            ActEdt.SetCommandHelp("")

            'GET ALL SELECTED IMAGES
            Dim SelFlt As SelectionFilter
            Dim SelVal As PromptSelectionResult
            Dim SelFltTvs As New List(Of TypedValue)
            SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
            ActEdt.WriteMessage("" & vbLf & "DS> Select Images to Process ...")
            SelFlt = New SelectionFilter(SelFltTvs.ToArray)
            SelVal = ActEdt.GetSelection(SelFlt)
            If SelVal.Status = PromptStatus.OK Then

                'TRANSACT
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                    'GET MODEL SPACE
                    Dim MdsRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

                    'CYCLE ALL SELECTED IMAGES
                    For Each TmpOid As ObjectId In SelVal.Value.GetObjectIds

                        'GET IMAGE AND DEFINITION
                        Dim CurImg As RasterImage = TmpOid.GetObject(OpenMode.ForRead)
                        Dim CurDef As RasterImageDef = CurImg.ImageDefId.GetObject(OpenMode.ForWrite)

                        'BUILD LABEL TEXT
                        Dim NewTxt As String = CurImg.Name
                        ' MText reads a backslash as the start of a format code, so every
                        ' backslash in the folder path is doubled. \P between items is the MText
                        ' paragraph break.
                        NewTxt = NewTxt & "\P" & Path.GetDirectoryName(CurDef.ActiveFileName).Replace("\", "\\")
                        NewTxt = NewTxt & "\P" & Path.GetFileName(CurDef.ActiveFileName)
                        ' Example third line: 1200x800 for an image 1200 pixels wide and 800 high.
                        NewTxt = NewTxt & "\P" & CurImg.ImageWidth & "x" & CurImg.ImageHeight

                        'ADD MTEXT ENTITY
                        Dim NewMte As New MText
                        NewMte.SetDatabaseDefaults()
                        NewMte.Attachment = AttachmentPoint.MiddleCenter
                        ' The centroid of the four corners, with MiddleCenter attachment, centres
                        ' the label on the image even when the image is rotated.
                        NewMte.Location = CurImg.Corners.Centroid(SupExtPoint3d.CentroidMethod.Standard)
                        NewMte.Contents = NewTxt
                        MdsRec.AppendEntity(NewMte)
                        ActTrn.AddNewlyCreatedDBObject(NewMte, True)

                    Next

                    'COMMIT
                    ActTrn.Commit()
                End Using
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Lists the selected images in a table with name, folder, file, pixel size, colour depth and
    ''' the four corner points. The grid is never shown as a window; it only collects rows. It is
    ''' sorted ascending by name and handed to SupExtDataGrid.PromptOutput.
    ''' </summary>
    Public Sub InfoList()

        'SELECT
        ActEdt.SetCommandHelp("")

        'FILTER
        Dim SelFlt As SelectionFilter
        Dim SelVal As PromptSelectionResult
        Dim SelFltTvs As New List(Of TypedValue)
        SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
        ActEdt.WriteMessage("" & vbLf & "DS> Select Images to Process ...")
        SelFlt = New SelectionFilter(SelFltTvs.ToArray)
        SelVal = ActEdt.GetSelection(SelFlt)
        If SelVal.Status = PromptStatus.OK Then

            'DECLARE HOLDERS
            Using DatGrd As New DataGridView

                'SETUP GRID WITH COLUMNS
                DatGrd.AllowUserToAddRows = False
                ' With AllowUserToAddRows off, the grid holds no extra empty row, so each row is
                ' one image.
                DatGrd.RowHeadersVisible = False
                DatGrd.Columns.Add("C0", "Name")
                DatGrd.Columns.Add("C1", "Path")
                DatGrd.Columns.Add("C2", "File")
                DatGrd.Columns.Add("C3", "Width") 'IMAGE PIXEL WIDTH
                DatGrd.Columns.Add("C4", "Height") 'IMAGE PIXEL HEIGHT
                DatGrd.Columns.Add("C5", "Color")
                DatGrd.Columns.Add("C6", "Point1")
                DatGrd.Columns.Add("C7", "Point2")
                DatGrd.Columns.Add("C8", "Point3")
                DatGrd.Columns.Add("C9", "Point4")
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                    'GET MODEL SPACE
                    Dim MdsRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

                    'CYCLE ALL SELECTED IMAGES
                    For Each TmpOid As ObjectId In SelVal.Value.GetObjectIds

                        'GET IMAGE AND DEFINITION
                        Dim CurImg As RasterImage = TmpOid.GetObject(OpenMode.ForRead)
                        Dim CurDef As RasterImageDef = CurImg.ImageDefId.GetObject(OpenMode.ForWrite)

                        'GET CORNERS
                        Dim ImgCrn As List(Of Point3d) = CurImg.Corners

                        'GET NEW ROW NUMBER AND STUFF DATA TO ROW
                        Dim RowNum As Integer = DatGrd.Rows.Add()
                        DatGrd.Item(0, RowNum).Value = CurImg.Name
                        DatGrd.Item(1, RowNum).Value = Path.GetDirectoryName(CurDef.ActiveFileName)
                        DatGrd.Item(2, RowNum).Value = Path.GetFileName(CurDef.ActiveFileName)
                        ' Size is the definition's size in pixels, not in drawing units.
                        DatGrd.Item(3, RowNum).Value = CurDef.Size.X
                        DatGrd.Item(4, RowNum).Value = CurDef.Size.Y
                        DatGrd.Item(5, RowNum).Value = CurDef.ColorDepth & "bpp"
                        ' Each corner is written as X,Y with two decimals, in the order the
                        ' Corners list returns them.
                        DatGrd.Item(6, RowNum).Value = ImgCrn(0).ToStringXY("0.00")
                        DatGrd.Item(7, RowNum).Value = ImgCrn(1).ToStringXY("0.00")
                        DatGrd.Item(8, RowNum).Value = ImgCrn(2).ToStringXY("0.00")
                        DatGrd.Item(9, RowNum).Value = ImgCrn(3).ToStringXY("0.00")

                    Next

                    'COMMIT
                    ActTrn.Commit()
                End Using

                'SORT AND OUTPUT
                DotNetSupp.GenDataGrid.Sort(DatGrd, 0, "A")
                SupExtDataGrid.PromptOutput(DatGrd)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Opens the source file of a picked image in the program registered to edit its file type. The
    ''' extension, without its period, goes to ApplicationForExtension, and an empty result produces
    ''' a message. A source file that does not exist on disk ends the command without output.
    ''' </summary>
    Public Sub LaunchEditor()

        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'GET IMAGE
            Dim PmtEntOpt As New PromptEntityOptions("" & vbCrLf & "DS> Select Image Object:")
            PmtEntOpt.SetRejectMessage("" & vbCrLf & "Select only IMAGE objects !!!")
            PmtEntOpt.AddAllowedClass(GetType(RasterImage), True)
            Dim PmtEntRes As PromptEntityResult = ActEdt.GetEntity(PmtEntOpt)
            If PmtEntRes.Status = PromptStatus.OK Then

                'GET DATABASE
                Dim ActDbs As Database = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

                'IMAGE AND DEFINITION
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                    'GET IMAGE AND DEFINITION
                    Dim CurImg As RasterImage = ActTrn.GetObject(PmtEntRes.ObjectId, OpenMode.ForRead)
                    ' True for openErased lets the definition open even if it has been erased.
                    Dim CurDef As RasterImageDef = ActTrn.GetObject(CurImg.ImageDefId, OpenMode.ForRead, True)
                    Dim CurFil As String = CurDef.SourceFileName

                    'SEND ORIGINAL IMAGE FILE TO EDITOR (BEST OPTION TO AVOID DIRTY EDITING ACTIVE TEMP FILE OR MERGE)
                    If File.Exists(CurFil) Then
                        Dim ExsExt As String = Path.GetExtension(CurFil).Replace(".", "")
                        Dim EdtPrg As String = ApplicationForExtension(ExsExt)
                        If DotNetSupp.GenStrings.IsValid(EdtPrg) Then
                            ' Disposing the Process object after Start only releases the handle;
                            ' the started editor keeps running.
                            Using ImgEdt As New Process()
                                With ImgEdt
                                    ' The path is wrapped in double quotes so a path with spaces
                                    ' reaches the editor as one argument.
                                    .StartInfo.Arguments = DotNetSupp.GenStrings.InQuotes(CurFil, """")
                                    .StartInfo.FileName = EdtPrg
                                    .Start()
                                End With
                            End Using
                        Else
                            EchoString(ActEdt, "DS> No Editor Application Defined For [" & ExsExt.ToUpper & "] Extension !!!", True)
                        End If
                    End If

                End Using
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Writes one PDF page per selected image, drawing each definition's active file on its page.
    ''' The document is then saved under the chosen name. Pages follow the order of the selection
    ''' set.
    ''' </summary>
    Public Sub PdfExport()

        'SET
        ActEdt.SetCommandHelp("")

        'GET IMAGE
        ActEdt.WriteMessage("" & vbLf & "DS> Select Image Tiles ...")

        'FILTER
        Dim SelFlt As SelectionFilter
        Dim SelVal As PromptSelectionResult
        Dim SelFltTvs As New List(Of TypedValue)
        SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
        SelFlt = New SelectionFilter(SelFltTvs.ToArray)
        SelVal = ActEdt.GetSelection(SelFlt)
        If SelVal.Status = PromptStatus.OK Then

            'SAVE
            Using SavDlg As New SaveFileDialog()
                SavDlg.Filter = "Portable Document Files (*.pdf)|*.pdf"
                SavDlg.Title = "Specify Document File"
                If SavDlg.ShowDialog = DialogResult.OK Then

                    'CREATE PDF
                    Dim NewDoc As New PDFDocument()
                    NewDoc.SerialNumber = My.Resources.PdfNetSer

                    'TRANSACTION
                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                        For Each TifOid As ObjectId In SelVal.Value.GetObjectIds
                            Dim TifImg As RasterImage = TifOid.GetObject(OpenMode.ForRead)
                            Dim TifDef As RasterImageDef = TifImg.ImageDefId.GetObject(OpenMode.ForRead)
                            Dim NewPge As PDFPage = NewDoc.AddPage()
                            Dim MyoIni As PDFImage = New PDFImage(TifDef.ActiveFileName)
                            ' The image is drawn from the page origin over the full page width and
                            ' height with Proportional aspect, so it keeps its shape within the
                            ' page.
                            NewPge.Canvas.DrawImage(MyoIni, 0, 0, NewPge.Width, NewPge.Height, 0, PDFKeepAspectRatio.Proportional)
                        Next
                        ActTrn.Commit()
                    End Using
                    ' The document is saved after the transaction has ended; the transaction was
                    ' only used to read images and definitions.
                    NewDoc.Save(SavDlg.FileName) 'SAVE PDF FILE

                End If
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Offers two conversions through a numbered text-screen menu. Option 1 puts several image
    ''' files into one PDF, a page each. Option 2 puts each frame of a multi-page TIFF on its own
    ''' page. Either result is opened with its associated program after saving.
    ''' </summary>
    Public Sub PdfTools()

        'SET
        ActEdt.SetCommandHelp("")

        'RESET TEXT WINDOW
        ActEdt.ShowTextScreen()

        'LIST MENU
        ActEdt.EchoString("1. Image Files to Pdf File", True)
        ActEdt.EchoString("2. Multi Page Tiff to Pdf File", True)

        'GET OPTION NUMBER
        Dim PmtIntOpt As New PromptIntegerOptions("" & vbCrLf & "DS> Option Number:")
        Dim PmtIntRes As PromptIntegerResult = ActEdt.GetInteger(PmtIntOpt)
        If PmtIntRes.Status = PromptStatus.OK Then
            ' Only 1 and 2 have a branch; any other number ends the command with nothing done.
            Select Case PmtIntRes.Value
                Case 1
                    Using OpnDlg As New OpenFileDialog
                        OpnDlg.Filter = DotNetSupp.GenImage.ImageFilters
                        ' Multiselect lets one run gather several images, and pages follow the
                        ' order of FileNames.
                        OpnDlg.Multiselect = True
                        OpnDlg.Title = "Select Image Files"
                        If OpnDlg.ShowDialog = DialogResult.OK Then

                            'SAVE
                            Using SavDlg As New SaveFileDialog()
                                SavDlg.Filter = "Portable Document Files (*.pdf)|*.pdf"
                                SavDlg.Title = "Specify Document File"
                                If SavDlg.ShowDialog = DialogResult.OK Then

                                    'CREATE PDF
                                    Dim TmpDte As Date = Now
                                    EchoString(ActEdt, "DS> Building PDF File ... ", False)
                                    DotNetSupp.GenSystem.DoEvents()

                                    'CREATE PDF
                                    Dim NewDoc As New PDFDocument()
                                    Dim NewPge As PDFPage

                                    'PROCESS IMAGES
                                    NewDoc.SerialNumber = My.Resources.PdfNetSer
                                    For Each ImgFil As String In OpnDlg.FileNames
                                        NewPge = NewDoc.AddPage()
                                        ' DrawImage takes the file path directly and fits each
                                        ' file to its page with Proportional aspect.
                                        NewPge.Canvas.DrawImage(ImgFil, 0, 0, NewPge.Width, NewPge.Height, 0, PDFKeepAspectRatio.Proportional)
                                    Next

                                    'SAVE
                                    NewDoc.Save(SavDlg.FileName)

                                    'DISPLAY ELAPSED TIME
                                    EchoString(ActEdt, "DS> Building PDF File ... " & Now.Subtract(TmpDte).TotalSeconds.ToString("0.0000 Seconds"), True)
                                    DotNetSupp.GenSystem.DoEvents()

                                    'DISPLAY
                                    Process.Start(SavDlg.FileName)

                                End If
                            End Using
                        End If
                    End Using
                Case 2
                    Using OpnImg As New OpenFileDialog
                        OpnImg.Filter = "MultiPage TIF Images (*.tif)|*.tif"
                        OpnImg.Title = "Select Image File"
                        If OpnImg.ShowDialog = DialogResult.OK Then

                            'SAVE
                            Using SavPdf As New SaveFileDialog()
                                SavPdf.Filter = "Portable Document Files (*.pdf)|*.pdf"
                                SavPdf.Title = "Specify Document File"
                                ' The save dialog proposes the TIFF's own path with a .pdf
                                ' extension.
                                SavPdf.FileName = Path.ChangeExtension(OpnImg.FileName, ".pdf")
                                If SavPdf.ShowDialog = DialogResult.OK Then

                                    'CREATE PDF
                                    Dim TmpDte As Date = Now
                                    EchoString(ActEdt, "DS> Building PDF File ... ", False)
                                    DotNetSupp.GenSystem.DoEvents()

                                    'BITMAP BLOCK
                                    Dim OrgBmp As Bitmap = New Bitmap(OpnImg.FileName)
                                    ' The bitmap's first frame dimension is used with
                                    ' GetFrameCount to find the page count.
                                    Dim MyoDim As New System.Drawing.Imaging.FrameDimension(OrgBmp.FrameDimensionsList(0))

                                    'GET NUMBER OF PAGES 
                                    Dim PagCnt As Integer = OrgBmp.GetFrameCount(MyoDim)

                                    'CREATE PDF
                                    Dim NewDoc As New PDFDocument()
                                    NewDoc.SerialNumber = My.Resources.PdfNetSer
                                    Dim NewPge As PDFPage
                                    Dim MyoIni As PDFImage
                                    For PagIdx As Integer = 0 To PagCnt - 1
                                        NewPge = NewDoc.AddPage()
                                        ' Each PDFImage is built from the same bitmap with a frame
                                        ' index, so each page takes one frame.
                                        MyoIni = New PDFImage(OrgBmp, PagIdx)
                                        NewPge.Canvas.DrawImage(MyoIni, 0, 0, NewPge.Width, NewPge.Height, 0, PDFKeepAspectRatio.Proportional)
                                    Next

                                    'SAVE AND DISPOSE
                                    NewDoc.Save(SavPdf.FileName)
                                    ' The bitmap is disposed only after the document has been
                                    ' saved.
                                    OrgBmp.Dispose()

                                    'DISPLAY ELAPSED TIME
                                    EchoString(ActEdt, "DS> Building PDF File ... " & Now.Subtract(TmpDte).TotalSeconds.ToString("0.0000 Seconds"), True)
                                    DotNetSupp.GenSystem.DoEvents()

                                    'DISPLAY
                                    Process.Start(SavPdf.FileName)

                                End If
                            End Using
                        End If
                    End Using
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Applies one bitmap operation to every selected image. The operations are colour changes
    ''' (grayscale, mono, negative, sepia, transparent), extents changes (auto-crop, horizontal or
    ''' vertical flip) or edge detection. A primary keyword picks the group and a secondary keyword
    ''' the operation; both answers are stored in the registry and offered as defaults next time.
    ''' Each processed bitmap is written to a new time-stamped file from NewImageName and set back
    ''' on the definition, so the source file on disk is not overwritten.
    ''' </summary>
    Public Sub Processor()

        'SET
        ActEdt.SetCommandHelp("")

        'GET IMAGE
        Dim SelFlt As SelectionFilter
        Dim SelVal As PromptSelectionResult
        Dim SelFltTvs As New List(Of TypedValue)
        SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
        ActEdt.WriteMessage("" & vbLf & "DS> Select Images to Process ...")
        SelFlt = New SelectionFilter(SelFltTvs.ToArray)
        SelVal = ActEdt.GetSelection(SelFlt)
        If SelVal.Status = PromptStatus.OK Then

            'LOCALS
            Dim SelLst As New List(Of ObjectId)(SelVal.Value.GetObjectIds)

            'PRIMARY OPTIONS
            Dim PrmRes As PromptResult
            Dim PrmOpt As New PromptKeywordOptions("" & vbCrLf & "DS> Primary Option:")
            PrmOpt.Keywords.Add("Color")
            PrmOpt.Keywords.Add("Extents")
            PrmOpt.Keywords.Add("Other")
            ' The previous primary answer from the registry becomes the default; Color is used on
            ' first run.
            PrmOpt.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "RasMulPrc", "PriOpt", "Color")
            PrmRes = ActEdt.GetKeywords(PrmOpt)
            ' Keyword status is accepted as well as OK, so both a typed keyword and the default go
            ' through.
            If PrmRes.Status = PromptStatus.OK Or PrmRes.Status = PromptStatus.Keyword Then

                'SECONDARY OPTION
                Dim SecOpt As String = ""

                'GET STARTING TIME FOR DEBUGGING
                Dim TmpDte As DateTime = Now
                EchoString(ActEdt, "DS> Applying Process ... ", False)
                DotNetSupp.GenSystem.DoEvents()

                'SAVE PRIMARY OPTION
                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "RasMulPrc", "PriOpt", PrmRes.StringResult)

                'PROCESS BASED ON PRIMARY
                Select Case PrmRes.StringResult

                    Case "Color"

                        'COLOR SECONDARY OPTIONS
                        Dim ColRes As PromptResult
                        Dim ColOpt As New PromptKeywordOptions("" & vbCrLf & "DS> Color Option:")
                        ColOpt.Keywords.Add("Grayscale")
                        ColOpt.Keywords.Add("Mono")
                        ColOpt.Keywords.Add("Negative")
                        ColOpt.Keywords.Add("Sepia")
                        ColOpt.Keywords.Add("Transparent")
                        ColOpt.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "RasMulPrc", "ColOpt", "Grayscale")
                        ColRes = ActEdt.GetKeywords(ColOpt)

                        'CHECK DEFAULT RETURNS
                        If ColRes.Status = PromptStatus.OK Or ColRes.Status = PromptStatus.Keyword Then
                            ' The secondary keyword texts match the Case labels in the processing
                            ' loop exactly, so the chosen text selects the operation.
                            SecOpt = ColRes.StringResult
                            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "RasMulPrc", "ColOpt", ColRes.StringResult)
                        End If

                    Case "Extents"

                        'EXTENTS SECONDARY OPTIONS
                        Dim ColRes As PromptResult
                        Dim ColOpt As New PromptKeywordOptions("" & vbCrLf & "DS> Extents Option:")
                        ColOpt.Keywords.Add("Autocrop")
                        ColOpt.Keywords.Add("Horizontal")
                        ColOpt.Keywords.Add("Vertical")
                        ColOpt.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "RasMulPrc", "ExtOpt", "Autocrop")
                        ColRes = ActEdt.GetKeywords(ColOpt)

                        'CHECK DEFAULT RETURNS
                        If ColRes.Status = PromptStatus.OK Or ColRes.Status = PromptStatus.Keyword Then
                            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "RasMulPrc", "ExtOpt", ColRes.StringResult)
                            SecOpt = ColRes.StringResult
                        End If

                    Case "Other"

                        'OTHER SECONDARY OPTIONS
                        Dim ColRes As PromptResult
                        Dim ColOpt As New PromptKeywordOptions("" & vbCrLf & "DS> Other Option:")
                        ColOpt.Keywords.Add("Edges")
                        ColOpt.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "RasMulPrc", "OthOpt", "Edges")
                        ColRes = ActEdt.GetKeywords(ColOpt)

                        'CHECK DEFAULT RETURNS
                        If ColRes.Status = PromptStatus.OK Or ColRes.Status = PromptStatus.Keyword Then
                            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "RasMulPrc", "OthOpt", ColRes.StringResult)
                            SecOpt = ColRes.StringResult
                        End If

                End Select

                ' A cancelled secondary prompt leaves SecOpt empty, and the command ends here with
                ' no image changed, although the Applying Process message has already been
                ' printed.
                If SecOpt = "" Then Exit Sub

                ' One transaction covers all images, with a progress meter sized to the selection
                ' count.
                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                    'INIT
                    ActEdt.ProgressInit("Processing:", SelLst.Count)

                    'CYCLE IMAGES
                    For Each TifOid As ObjectId In SelVal.Value.GetObjectIds

                        'GET IMAGE AND DEF
                        Dim TifImg As RasterImage = TifOid.GetObject(OpenMode.ForRead)
                        Dim TifDef As RasterImageDef = TifImg.ImageDefId.GetObject(OpenMode.ForWrite)

                        'OPEN BITMAP
                        Dim TifBmp As Bitmap = SupExtRasterDef.GetBitmap(TifDef)

                        'PROCESS BASED ON SECONDARY OPTION
                        Select Case SecOpt
                            ' RotateFlip changes TifBmp in place; RotateNoneFlipX mirrors left to
                            ' right and RotateNoneFlipY top to bottom. The GenImage routines
                            ' receive the same bitmap object, which is what gets saved below.
                            Case "Autocrop"
                                DotNetSupp.GenImage.AutoCrop(TifBmp)
                            Case "Edges"
                                DotNetSupp.GenImage.EdgeDetect(TifBmp)
                            Case "Grayscale"
                                DotNetSupp.GenImage.GrayScale(TifBmp)
                            Case "Horizontal"
                                TifBmp.RotateFlip(RotateFlipType.RotateNoneFlipX)
                            Case "Mono"
                                DotNetSupp.GenImage.BlackWhite(TifBmp, 0.5)
                            Case "Negative"
                                DotNetSupp.GenImage.Negative(TifBmp)
                            Case "Sepia"
                                DotNetSupp.GenImage.SepiaTone(TifBmp)
                            Case "Transparent"
                                DotNetSupp.GenImage.Transparent(TifBmp)
                            Case "Vertical"
                                TifBmp.RotateFlip(RotateFlipType.RotateNoneFlipY)
                        End Select

                        'CREATE NEW IMAGE, POST UPDATE FOR LATE TARGET WHEN INSERTED INTO DRAWING, UPDATE DEFINITION
                        PostImageUpdate(TifDef.ObjectId, TifDef.ActiveFileName)
                        ' The current file is posted before the new one, so the definition's list
                        ' starts with the file it had before processing. Each later pass posts its
                        ' current file again before adding the next one.
                        Dim NewTmp As String = NewImageName(TifDef.ActiveFileName)
                        PostImageUpdate(TifDef.ObjectId, NewTmp)
                        ' The processed bitmap is written to the new path before SetBitmap points
                        ' the definition at that path.
                        DotNetSupp.GenImage.SaveByStream(TifBmp, NewTmp)
                        SupExtRasterDef.SetBitmap(TifDef, NewTmp)

                        'PROGRESS BUMP
                        ActEdt.ProgressBump()

                    Next 'IMAGE

                    'STOP PROGRESS METER
                    ActEdt.ProgressStop()

                    'COMMIT
                    ActTrn.Commit()
                End Using 'TRANSACTION

                'DISPLAY TIME STAMP FOR DEBUGGING
                EchoString(ActEdt, "DS> Applying Process ... " & Now.Subtract(TmpDte).TotalSeconds.ToString("0.00 Seconds"), True)
                DotNetSupp.GenSystem.DoEvents()

            End If
        End If

    End Sub

    ''' <summary>Pare the drawing of selected raster definitions with their images, and of raster 
    ''' images that point to a deleted definition (a definition that no longer exists)</summary>
    Public Sub PurgeByDefs()

        'SET
        ActEdt.SetCommandHelp("")

        'INITIALIZE
        Dim PmtStr As String
        ' Both counters start at zero by VB default. OrfCnt counts images with a null definition
        ' id, and RefCnt counts images erased because their definition was selected.
        Dim OrfCnt As Integer
        Dim RefCnt As Integer
        Dim SldLst As List(Of String)
        Dim RefLst As List(Of ObjectId)
        ' Maps each image dictionary key to its definition's active file name; this is the list
        ' the user chooses from.
        Dim MyoDic As New Dictionary(Of String, String)

        'GET ALL RASTER IMAGE DEFINITION 
        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
            ' A drawing that has never held an image has no image dictionary. That case only
            ' prints a message and commits an unchanged transaction.
            Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
            If DicOid.IsValid Then

                'OPEN IMAGE DICTIONARY AND GET DICTIONARY OBJECTS
                Dim DbsD As DBDictionary = DicOid.GetObject(OpenMode.ForRead)

                'CYCLE EXISTING IMAGE DEFINITIONS
                For Each ItmDic As DictionaryEntry In DbsD
                    Dim CurDef As RasterImageDef = ItmDic.Value.GetObject(OpenMode.ForRead)
                    MyoDic.Add(ItmDic.Key, CurDef.ActiveFileName)
                Next

                'INITIALIZE
                RefLst = New List(Of ObjectId)

                'BUILD SELECTED LIST IF FOUND
                If MyoDic.Count > 0 Then

                    'PROMPT FOR SELECTION IN LISTBOX
                    PmtStr = AppSupport.SelectItem("Raster Definitions", MyoDic, True)
                    If DotNetSupp.GenStrings.IsValid(PmtStr) Then
                        ' The selection comes back as one string, with the chosen keys joined by
                        ' the broken-bar character ¦. Each piece is looked up in the image
                        ' dictionary by key.
                        SldLst = New List(Of String)(PmtStr.Split("¦"))

                        'BUILD REFERENCE LIST BASED ON SELECTED LIST
                        For Each TmpStr As String In SldLst
                            Dim TmpOid As ObjectId = DbsD(TmpStr)
                            RefLst.Add(TmpOid)
                        Next
                    End If
                End If

                'OPEN BLOCK TABLE AND CYCLE THROUGH ALL BLOCKS
                Dim BlkTab As BlockTable = ActDbs.BlockTableId.GetObject(OpenMode.ForWrite)
                ' Every block table record is scanned, not only model space, so images inside
                ' blocks and layouts are reached too. Records and entities are opened for write so
                ' that matches can be erased in place.
                For Each BlkOid As ObjectId In BlkTab
                    Dim BlkRec As BlockTableRecord = ActTrn.GetObject(BlkOid, OpenMode.ForWrite)

                    'CYCLE THROUGH ALL RECORDS
                    For Each DrwOid As ObjectId In BlkRec
                        Dim CurObj As Entity = ActTrn.GetObject(DrwOid, OpenMode.ForWrite)

                        'ROUTINE FOR RASTERS
                        If TypeOf CurObj Is RasterImage Then
                            Dim ImgRef As RasterImage = CType(CurObj, RasterImage)

                            'ERASE ORPHANED IMAGE FROM DRAWING
                            If ImgRef.ImageDefId.IsNull Then
                                ' Images with a null definition id are erased whether or not
                                ' anything was selected.
                                ImgRef.Erase() : OrfCnt += 1

                                'ERASE IF DEFINITION IS ON LIST
                            ElseIf RefLst.Contains(ImgRef.ImageDefId) Then
                                ' Images whose definition is on the selected list are erased
                                ' before those definitions, so no remaining image refers to an
                                ' erased definition.
                                ImgRef.Erase() : RefCnt += 1
                            End If
                        End If
                    Next
                Next

                'CYCLE AND ERASE ALL SELECTED DEFINITIONS
                For Each OrfOid As ObjectId In RefLst
                    ' Only the selected definitions are erased; an empty selection leaves every
                    ' definition in place.
                    Dim OrfDef As RasterImageDef = OrfOid.GetObject(OpenMode.ForWrite)
                    OrfDef.Erase()
                Next

                'DISPLAY COUNT OF IMAGES REMOVED
                EchoString(ActEdt, "DS> Total of (" & RefCnt & ") Referenced, (" & OrfCnt & ") Orphaned Images Removed", True)

            Else 'NO IMAGE DICTIONARY ERROR !!!

                'NO IMAGES
                EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)

            End If

            'COMMIT
            ActTrn.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Unloads and reloads every image definition in the active drawing so that each reads its file
    ''' again. The work is done under a document lock inside one transaction.
    ''' </summary>
    Public Sub ReloadAll()

        'GET DATABASE, START TRANSACTION AND LOCK DOCUMENT
        Dim ActDbs As Database = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
            ' The lock allows the database to be changed even when no command already holds the
            ' document.
            Using Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument()

                'IMAGE DICTIONARY
                Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
                ' Exit Sub inside the Using blocks disposes the lock and the uncommitted
                ' transaction, which aborts it; nothing has changed at that point.
                If DicOid.IsNull Then Exit Sub
                Dim DbsD As DBDictionary = DicOid.GetObject(OpenMode.ForRead)

                'PROCESS
                For Each ItmDef As DictionaryEntry In DbsD
                    Dim CurDef As RasterImageDef = ActTrn.GetObject(ItmDef.Value, OpenMode.ForWrite)
                    ' Unload followed by Load makes the definition read its file again.
                    CurDef.Unload(True)
                    CurDef.Load()
                Next

            End Using

            'COMMIT
            ActTrn.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Scales and then rotates each selected image about a control point chosen per image: its
    ''' insertion point or one of its four corners. Scale and angle are asked once and applied to
    ''' all images. With scale 1 and rotation 0 nothing is changed.
    ''' </summary>
    Public Sub ScaleRotate()

        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'SET
            ActEdt.SetCommandHelp("")

            'GET ALL SELECTED IMAGES
            Dim SelFlt As SelectionFilter
            Dim SelVal As PromptSelectionResult
            Dim SelFltTvs As New List(Of TypedValue)
            SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
            ActEdt.WriteMessage("" & vbLf & "DS> Select Images to Process ...")
            SelFlt = New SelectionFilter(SelFltTvs.ToArray)
            SelVal = ActEdt.GetSelection(SelFlt)
            If SelVal.Status = PromptStatus.OK Then

                'SCALE CONTROL POINT
                Dim PncOpt As New PromptKeywordOptions("" & vbCrLf & "DS> Control Point:")
                ' The capitals in each keyword mark the letters the user can type, which is why
                ' the names mix case. The choice is compared in lower case below.
                PncOpt.Keywords.Add("Insertion")
                PncOpt.Keywords.Add("lowerLeft")
                PncOpt.Keywords.Add("lowerRight")
                PncOpt.Keywords.Add("Upperleft")
                PncOpt.Keywords.Add("upperrighT")
                PncOpt.Keywords.Default = "Insertion"
                Dim PncRes As PromptResult = ActEdt.GetKeywords(PncOpt)
                If PncRes.Status = PromptStatus.OK Then

                    'SCALE FACTOR
                    Dim ScaOpt As New PromptDoubleOptions("" & vbCrLf & "DS> Scale Factor:")
                    ' Zero and negative scales are refused at the prompt, so Matrix3d.Scaling
                    ' never receives them.
                    ScaOpt.AllowZero = False
                    ScaOpt.AllowNegative = False
                    ScaOpt.AllowNone = True
                    ScaOpt.DefaultValue = 1.0
                    Dim ScaRes As PromptDoubleResult = ActEdt.GetDouble(ScaOpt)
                    If ScaRes.Status = PromptStatus.OK Then

                        'ROTATE
                        Dim RotOpt As New PromptDoubleOptions("" & vbCrLf & "DS> Rotation Angle:")
                        RotOpt.AllowNone = True
                        ' The angle is treated as degrees and converted with ToRadians; Enter
                        ' keeps 0.
                        RotOpt.DefaultValue = 0.0
                        Dim RotRes As PromptDoubleResult = ActEdt.GetDouble(RotOpt)
                        If RotRes.Status = PromptStatus.OK Then

                            If ScaRes.Value <> 1.0 OrElse RotRes.Value <> 0.0 Then
                                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

                                    'SCALE
                                    For Each ImgOid As ObjectId In SelVal.Value.GetObjectIds
                                        Dim ImgRef As RasterImage = ImgOid.GetObject(OpenMode.ForWrite)

                                        'SET CONTROL POINT
                                        Dim UsBas As Point3d = ImgRef.Position
                                        Dim RefPnt As List(Of Point3d) = ImgRef.Corners
                                        ' The Insertion keyword matches no case and leaves UsBas
                                        ' at Position. The code maps Corners index 0 to lower
                                        ' left, 1 to upper left, 2 to upper right and 3 to lower
                                        ' right.
                                        Select Case PncRes.StringResult.ToLower
                                            Case Is = "lowerleft"
                                                UsBas = RefPnt(0)
                                            Case Is = "upperleft"
                                                UsBas = RefPnt(1)
                                            Case Is = "upperright"
                                                UsBas = RefPnt(2)
                                            Case Is = "lowerright"
                                                UsBas = RefPnt(3)
                                        End Select

                                        'SCALE AND ROTATE SEPERATELY
                                        If ScaRes.Value <> 1.0 Then ImgRef.TransformBy(Matrix3d.Scaling(ScaRes.Value, UsBas))
                                        ' Both transforms keep UsBas fixed, and a uniform scale
                                        ' commutes with a rotation, so the order gives the same
                                        ' result either way. Example: scale 2 and angle 90 double
                                        ' the image and turn it a quarter turn counterclockwise
                                        ' about the control point.
                                        If RotRes.Value <> 0.0 Then
                                            ImgRef.TransformBy(Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(RotRes.Value),
                                                                                 New Vector3d(0, 0, 1),
                                                                                 UsBas))
                                        End If

                                    Next

                                    'COMMIT
                                    ActTrn.Commit()
                                End Using
                            Else
                                EchoString(ActEdt, "DS> Scale = 1.0, Rotation = 0.0, Nothing To Do !!!", True)
                            End If
                        End If
                    End If
                End If
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Stretches each selected image along its own X and Y axes by factors from two prompts. The
    ''' orientation origin stays where it is, so the image grows or shrinks away from that corner.
    ''' Factors of 1 on both axes change nothing.
    ''' </summary>
    Public Sub ScaleIndependent()

        'CHECK FOR IMAGES
        If ActEdt.HasImages Then

            'SET
            ActEdt.SetCommandHelp("")

            'GET ALL SELECTED IMAGES
            Dim SelFlt As SelectionFilter
            Dim SelVal As PromptSelectionResult
            Dim SelFltTvs As New List(Of TypedValue)
            SelFltTvs.Add(New TypedValue(DxfCode.Start, "IMAGE"))
            ActEdt.WriteMessage("" & vbLf & "DS> Select Images to Process ...")
            SelFlt = New SelectionFilter(SelFltTvs.ToArray)
            SelVal = ActEdt.GetSelection(SelFlt)
            If SelVal.Status = PromptStatus.OK Then

                'X-SCALE FACTOR
                Dim SclOpt As New PromptDoubleOptions("" & vbCrLf & "DS> X-Scale Factor:")
                ' Zero and negative factors are refused at the prompt, and Enter keeps 1.
                SclOpt.AllowZero = False
                SclOpt.AllowNegative = False
                SclOpt.AllowNone = True
                SclOpt.DefaultValue = 1.0
                Dim SclRes As PromptDoubleResult = ActEdt.GetDouble(SclOpt)
                If SclRes.Status = PromptStatus.OK Then

                    'Y-SCALE FACTOR
                    Dim ScyOpt As New PromptDoubleOptions("" & vbCrLf & "DS> Y-Scale Factor:")
                    ScyOpt.AllowZero = False
                    ScyOpt.AllowNegative = False
                    ScyOpt.AllowNone = True
                    ScyOpt.DefaultValue = 1.0
                    Dim ScyRes As PromptDoubleResult = ActEdt.GetDouble(ScyOpt)
                    If ScyRes.Status = PromptStatus.OK Then

                        'CHECK FOR CHANGE
                        If SclRes.Value <> 1.0 OrElse ScyRes.Value <> 1.0 Then
                            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                                For Each ImgOid As ObjectId In SelVal.Value.GetObjectIds
                                    Dim ImgRef As RasterImage = ImgOid.GetObject(OpenMode.ForWrite)

                                    'SET SCALES
                                    Dim UsXax As Vector3d = ImgRef.Orientation.Xaxis.MultiplyBy(SclRes.Value)
                                    Dim UsYax As Vector3d = ImgRef.Orientation.Yaxis.MultiplyBy(ScyRes.Value)

                                    'SCALE RASTER IMAGE
                                    ImgRef.Orientation = New CoordinateSystem3d(ImgRef.Orientation.Origin, UsXax, UsYax)

                                Next

                                'COMMIT
                                ActTrn.Commit()
                            End Using
                        Else
                            EchoString(ActEdt, "DS> Both Scales = 1.0, Nothing To Do !!!", True)
                        End If
                    End If
                End If
            End If
        Else

            'NO IMAGES ERROR !!!
            ActEdt.EchoString("DS> Current Drawing Contains No Images !!!", True)

        End If

    End Sub

    ''' <summary>
    ''' Inserts one or more image files into model space, each placed and sized from the world file
    ''' beside it. The world file name is derived from the image extension, and six numbers from it
    ''' set the image's origin and axes. Definitions are kept in the image dictionary under the
    ''' upper-case base file name. Files without a world file are reported and skipped. Everything
    ''' is committed together at the end, and the number of inserted images is printed.
    ''' </summary>
    Public Sub WorldInsert()

        'OPEN IMAGES
        Dim OpnImg As New OpenFileDialog
        OpnImg.Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|LizardTech MrSID Images (*.sid)|*.sid|Tagged Image File (*.tif)|*.tif"
        OpnImg.Title = "Select Image Files"
        OpnImg.Multiselect = True

        'PROCESS FILES
        Dim LodDef As String
        If OpnImg.ShowDialog = DialogResult.OK Then
            Dim LocStr As String
            Dim LocDir As String
            Dim LocExt As String
            Dim LocNam As String
            Dim LocFil As String

            'GET 'LOAD IMAGE DEFINITION?'
            LodDef = AcdApp.PmtGetKeyWord("DS> Load Image Definition (Slower) ", "Yes No", "Yes", False)
            If DotNetSupp.GenStrings.IsValid(LodDef) Then

                Dim WorCnt As Integer = 0
                Dim LocDat As Database = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                Using ActTrn As Transaction = LocDat.TransactionManager.StartTransaction()

                    'WORLD FILE DATA TYPE
                    Dim FilDat As List(Of String) = Nothing
                    Dim NewXax As Double
                    Dim NewYax As Double
                    Dim NewXre As Double
                    Dim NewYre As Double
                    Dim NewXst As Double
                    Dim NewYst As Double

                    'BLOCK/IMAGEDEF AND DICTIONARY VARIABLES
                    Dim CurKey As String
                    Dim CurDef As RasterImageDef
                    Dim CurDbd As DBDictionary
                    Dim DicOid As ObjectId
                    Dim DefOid As ObjectId

                    'OPEN EACH FILE
                    For Each LocStr In OpnImg.FileNames

                        'REPLACE EXT WITH WORLD EXT
                        LocDir = Path.GetExtension(LocStr)
                        ' LocExt is the path without its extension; LocFil below builds on the
                        ' same expression.
                        LocExt = LocStr.Replace(LocDir, "")
                        ' Takes the period and the first letter of the extension plus its third
                        ' letter, then adds w. Example: .tif gives .tf, so C:\maps\a.tif looks for
                        ' C:\maps\a.tfw; .jpg gives .jgw and .png gives .pgw. An extension with
                        ' fewer than three letters after the period makes Substring throw.
                        LocNam = LocDir.Substring(0, 2) & LocDir.Substring(3, 1)
                        LocFil = LocStr.Replace(LocDir, "") & LocNam.ToLower & "w"
                        If File.Exists(LocFil) Then
                            ' The items are trimmed and converted to Double implicitly. These
                            ' conversions run before the Try below, so a line that does not
                            ' convert ends the whole command.
                            FilDat = ReadWorldFile(LocFil)

                            ' The first value returned in a worldfile is the pixel width (a),
                            ' the fourth value is pixel height (e).
                            NewXax = Trim(FilDat.Item(0))

                            ' The second value is amount of rotation around the y axis (b), the
                            ' third is amount of rotation around the x axis (d) typically 0 for
                            ' most image files.
                            NewYax = Trim(FilDat.Item(1))
                            NewYre = Trim(FilDat.Item(2))

                            ' It should be noted that for many images there are no
                            ' rotation values in a world file, only scale and position,
                            ' 4 values not 6. Such values have to be read one way in presenting
                            ' them to the map or in the other in a geographic information system.
                            NewYst = Trim(FilDat.Item(3))

                            ' The 5th and 6th values in a worldfile are the x (c) and y (f) coordinates
                            ' of the pixel at the top left of the image.
                            NewXst = Trim(FilDat.Item(4))
                            ' In this command, item 2 goes into NewYre and item 3 into NewYst,
                            ' while item 4 (X) and item 5 (Y) form the origin as NewXst and
                            ' NewXre.
                            NewXre = Trim(FilDat.Item(5))

                            '--------------------------------------------
                            'ATTEMPT TO LOAD WORLD FILE
                            '--------------------------------------------
                            Try

                                'OPEN DICTIONARY FOR IMAGE DEFINITION CREATION
                                DicOid = RasterImageDef.GetImageDictionary(LocDat)
                                ' The image dictionary is created on first use, so a drawing
                                ' without images can still receive new definitions.
                                If DicOid.IsNull Then DicOid = RasterImageDef.CreateImageDictionary(LocDat)

                                'OPEN DICTIONARY FOR WRITE
                                CurDbd = ActTrn.GetObject(DicOid, OpenMode.ForWrite)

                                'ADD THE IMAGE DEFINITION
                                CurKey = UCase(System.IO.Path.GetFileNameWithoutExtension(LocStr))
                                CurDef = Nothing
                                DefOid = ObjectId.Null
                                ' A definition already stored under the same upper-case base name
                                ' is reused with its own source file, even if the chosen file sits
                                ' in another folder.
                                If CurDbd.Contains(CurKey) Then
                                    DefOid = CurDbd.GetAt(CurKey) 'CATCH IF EXISTS
                                    CurDef = ActTrn.GetObject(DefOid, OpenMode.ForWrite) 'GET DEFINITION
                                Else

                                    'STORE OBJECTID AND LOAD IF REQUESTED
                                    CurDef = New RasterImageDef() With {.SourceFileName = LocStr}
                                    ' SetAt adds the new definition to the dictionary and returns
                                    ' its id, which the image is linked to.
                                    DefOid = CurDbd.SetAt(CurKey, CurDef)
                                    ' The definition is loaded only on a Yes answer.
                                    If LodDef = "Yes" Then CurDef.Load()

                                    'COMMIT DEFINITION
                                    ActTrn.AddNewlyCreatedDBObject(CurDef, True)
                                End If

                                'NEW IMAGE ON SCREEN
                                Using NewImg As New RasterImage()

                                    'PRE-INSERT INITIALIZATION
                                    NewImg.ImageDefId = DefOid 'LINK IMAGE TO IMAGEDEF
                                    ' Both branches come down to negation: 0.5 becomes -0.5, -0.5
                                    ' becomes 0.5 and 0 stays 0. This turns the world file's
                                    ' downward row direction into the drawing's upward Y.
                                    If NewYre > 0 Then
                                        NewYre = 0 - NewYre
                                    Else
                                        NewYre = Math.Abs(NewYre)
                                    End If
                                    If NewYst > 0 Then
                                        NewYst = 0 - NewYst
                                    Else
                                        NewYst = Math.Abs(NewYst)
                                    End If

                                    'SET OBJECT TRANSFORM
                                    Dim IniOri As Point3d = New Point3d(NewXst, NewXre, 0)
                                    ' Each axis length is pixel size times the definition's pixel
                                    ' count. Example: items 0.5, 0, 0, -0.5 on a 1000 by 800 image
                                    ' give an X axis (500,0,0). After the sign flip, the Y axis is
                                    ' (0,400,0).
                                    Dim IniXax As Vector3d = New Vector3d(NewXax * CurDef.Size.X, NewYax * CurDef.Size.X, 0)
                                    Dim IniYax As Vector3d = New Vector3d(NewYre * CurDef.Size.Y, NewYst * CurDef.Size.Y, 0)
                                    ' This first orientation places the origin at the world-file
                                    ' point. The vertices read back from it drive the position
                                    ' adjustment below, after which the orientation is set again
                                    ' with the same axes.
                                    NewImg.Orientation = New CoordinateSystem3d(IniOri, IniXax, IniYax)

                                    'ALTER CENTER UPPER LEFT TO CENTER OF OBJECT
                                    Dim NewCtr As Point3d
                                    Dim OldCrn As Point3dCollection = NewImg.GetVertices
                                    ' The point moves off vertex 1 in the direction from vertex 2
                                    ' to vertex 1, by half the length of the first two world-file
                                    ' values. Example: values 0.5 and 0 give a step of 0.25.
                                    Dim itmAng As Double = AngleFromX(OldCrn(2), OldCrn(1))
                                    Dim UsDis As Double = (New Vector2d(NewXax, NewYax).Length * 0.5)
                                    NewCtr = PolarPoint(OldCrn(1), itmAng, UsDis)

                                    'ROTATE TOP LEFT TO ROTATED RECTANGLE TOP AND MOVE DOWN TO UPPER LEFT CORNER 
                                    Dim lnoLwr As LineSegment3d = New LineSegment3d(OldCrn(1), OldCrn(0))
                                    ' A second move runs in the direction from vertex 1 to vertex
                                    ' 0, by twice that edge's length less half the length of the
                                    ' vector formed by NewYst and NewYre.
                                    Dim TopAng As Double = AngleFromX(OldCrn(1), OldCrn(0))
                                    Dim TopDis As Double = (New Vector2d(NewYst, NewYre).Length * 0.5)
                                    NewCtr = PolarPoint(NewCtr, TopAng, (lnoLwr.Length * 2) - TopDis)

                                    'RESET ORIENTATION
                                    NewImg.Orientation = New CoordinateSystem3d(NewCtr, IniXax, IniYax)

                                    'ADD IMAGE TO DRAWING, ASSOCIATE DEFINITION AND UPDATE COUNT
                                    Dim BlkTab As BlockTable = LocDat.BlockTableId.GetObject(OpenMode.ForWrite)
                                    Dim BlkRec As BlockTableRecord = ActTrn.GetObject(BlkTab(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                                    BlkRec.AppendEntity(NewImg)
                                    ActTrn.AddNewlyCreatedDBObject(NewImg, True)
                                    ' The image is linked to its definition only after it has been
                                    ' appended to model space and added to the transaction.
                                    NewImg.AssociateRasterDef(CurDef)
                                    WorCnt += 1
                                End Using

                            Catch Excep As Autodesk.AutoCAD.Runtime.Exception
                                ' Only AutoCAD runtime exceptions are caught per file. Such an
                                ' error is reported with the file name, and the loop continues
                                ' with the next file.
                                EchoString(ActEdt, "DS> [" & Path.GetFileNameWithoutExtension(LocStr) & "] " & Excep.Message, True)
                            End Try
                        Else
                            EchoString(ActEdt, "DS> [" & Path.GetFileNameWithoutExtension(LocStr) & "] World File Not Found !!!", True)
                        End If
                    Next

                    'COMMIT
                    ActTrn.Commit()
                End Using

                'INSERT COMPLETED
                EchoString(ActEdt, "DS> Total of (" & WorCnt.ToString & ") images inserted, zoom extents may be necessary.", True)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates one new drawing file per chosen image that has a world file. Each drawing holds just
    ''' that image, placed from the world file, zoomed to extents and saved beside the image with a
    ''' .dwg extension. Each drawing lives in its own Database that is never opened as a document
    ''' and is disposed after saving. The world-file name is derived from the extension as in
    ''' WorldInsert, but here the six values are taken in file order and items 2 and 3 are the ones
    ''' negated.
    ''' </summary>
    Public Sub WorldMakeDwgs()

        'OPEN IMAGES
        Dim OpnImg As New OpenFileDialog
        OpnImg.Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|LizardTech MrSID Images (*.sid)|*.sid|Tagged Image File (*.tif)|*.tif"
        OpnImg.Title = "Select Image Files"
        OpnImg.Multiselect = True

        'PROCESS FILES
        If OpnImg.ShowDialog = DialogResult.OK Then
            Dim WorCnt As Integer = 0
            Dim LocStr As String
            Dim LocDir As String
            Dim LocExt As String
            Dim LocNam As String
            Dim LocFil As String

            'OPEN EACH FILE
            For Each LocStr In OpnImg.FileNames
                LocDir = Path.GetExtension(LocStr)
                LocExt = LocStr.Replace(LocDir, "")
                LocNam = LocDir.Substring(0, 2) & LocDir.Substring(3, 1)
                ' Example: C:\maps\a.png looks for C:\maps\a.pgw.
                LocFil = LocStr.Replace(LocDir, "") & LocNam.ToLower & "w"
                If File.Exists(LocFil) Then

                    'WORLD FILE
                    Dim DwgNam As String = LocStr.Replace(Path.GetExtension(LocStr), ".dwg")
                    ' Here the items go in file order: 0 and 1 into NewXax and NewYax, 2 and 3
                    ' into NewXre and NewYre, and 4 and 5 into the origin NewXst and NewYst.
                    Dim FilDat As List(Of String) = ReadWorldFile(LocFil)
                    Dim NewXax As Double = Trim(FilDat.Item(0))
                    Dim NewYax As Double = Trim(FilDat.Item(1))
                    Dim NewXre As Double = Trim(FilDat.Item(2))
                    Dim NewYre As Double = Trim(FilDat.Item(3))
                    Dim NewXst As Double = Trim(FilDat.Item(4))
                    Dim NewYst As Double = Trim(FilDat.Item(5))

                    'NEW DATABASE AND TRANSACTION
                    Dim MdsDbs As Database = New Database(True, False)
                    ' Finally disposes the side database even when building or saving throws; the
                    ' exception still ends the command.
                    Try
                    Using ActTrn As Transaction = MdsDbs.TransactionManager.StartTransaction()
                        ' The definition key is the upper-case base name. Each drawing gets its
                        ' own fresh database, so the key has nothing to collide with.
                        Dim CurKey As String = UCase(Path.GetFileNameWithoutExtension(LocStr))

                        'CREATE NEW IMAGE, GET DICTIONARY
                        Dim MdsImg As New RasterImage()

                        'OPEN DICTIONARY FOR IMAGE DEFINITION CREATION
                        Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(MdsDbs)
                        If DicOid.IsNull Then DicOid = RasterImageDef.CreateImageDictionary(MdsDbs)
                        ' The dictionary is opened for read and upgraded to write just before
                        ' SetAt.
                        Dim MdsDbd As DBDictionary = ActTrn.GetObject(DicOid, OpenMode.ForRead)

                        'ADD NEW DEFINITION TO DICTIONARY, GET OID
                        Dim MdsDef As New RasterImageDef() With {.SourceFileName = LocStr}
                        ' The definition is loaded here, before Size is read to scale the image
                        ' axes.
                        MdsDef.Load()
                        MdsDbd.UpgradeOpen()
                        Dim DefOid As ObjectId = MdsDbd.SetAt(CurKey, MdsDef)

                        'ADD NEW DEFINITION TO TRANSACTION
                        ActTrn.AddNewlyCreatedDBObject(MdsDef, True)

                        'ASSIGN DEFINITION
                        MdsImg.ImageDefId = DefOid

                        'INVERT SIGNS OF ROTATION AND HEIGHT VALUES
                        If NewXre > 0 Then
                            ' Both sign changes are plain negation: 0.25 becomes -0.25, -0.25
                            ' becomes 0.25 and 0 stays 0.
                            NewXre = 0 - NewXre 'INVERT POSITIVE TO NEGATIVE
                        Else
                            NewXre = Math.Abs(NewXre)
                        End If
                        If NewYre > 0 Then
                            NewYre = 0 - NewYre 'INVERT POSITIVE TO NEGATIVE
                        Else
                            NewYre = Math.Abs(NewYre)
                        End If

                        'SET OBJECT TRANSFORM
                        Dim IniOri As Point3d = New Point3d(NewXst, NewYst, 0)
                        ' Example: items 0.5, 0, 0, -0.5 on a 1000 by 800 image give an X axis
                        ' (500,0,0). With item 3 negated, the Y axis is (0,400,0).
                        Dim IniXax As Vector3d = New Vector3d(NewXax * MdsDef.Size.X, NewYax * MdsDef.Size.X, 0)
                        Dim IniYax As Vector3d = New Vector3d(NewXre * MdsDef.Size.Y, NewYre * MdsDef.Size.Y, 0)
                        MdsImg.Orientation = New CoordinateSystem3d(IniOri, IniXax, IniYax)

                        'ALTER CENTER UPPER LEFT TO CENTER OF OBJECT
                        Dim NewCtr As Point3d
                        Dim OldCrn As Point3dCollection = MdsImg.GetVertices
                        Dim UsDis_X As Double = (New Vector2d(NewXax, NewYax).Length * 0.5)
                        ' UsDis_Y is half the length of the vector made of the two negated values,
                        ' item 3 and item 2.
                        Dim UsDis_Y As Double = (New Vector2d(NewYre, NewXre).Length * 0.5)
                        NewCtr = New Point3d
                        Dim itmAng As Double = AngleFromX(OldCrn(2), OldCrn(1))
                        ' The same two moves as in WorldInsert. First half a pixel from vertex 1
                        ' in the direction from vertex 2 to vertex 1, then in the direction from
                        ' vertex 1 to vertex 0 by twice that edge's length less UsDis_Y.
                        NewCtr = PolarPoint(OldCrn(1), itmAng, UsDis_X)

                        'ROTATE TOP LEFT TO ROTATED RECTANGLE TOP AND MOVE DOWN TO UPPER LEFT CORNER 
                        Dim lnoLwr As LineSegment3d = New LineSegment3d(OldCrn(1), OldCrn(0))
                        Dim TopAng As Double = AngleFromX(OldCrn(1), OldCrn(0))
                        NewCtr = PolarPoint(NewCtr, TopAng, (lnoLwr.Length * 2) - UsDis_Y)

                        'RESET AND ADD IMAGE
                        MdsImg.Orientation = New CoordinateSystem3d(NewCtr, IniXax, IniYax)
                        Dim MdsBlk As BlockTable = ActTrn.GetObject(MdsDbs.BlockTableId, OpenMode.ForRead)
                        ' A Database created with True as its first argument holds the default
                        ' tables, including the model space record appended to here.
                        Dim NewRec As BlockTableRecord = MdsBlk(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
                        NewRec.AppendEntity(MdsImg)
                        ActTrn.AddNewlyCreatedDBObject(MdsImg, True)
                        ' The definition is linked after the image is in model space and in the
                        ' transaction, as in WorldInsert.
                        MdsImg.AssociateRasterDef(MdsDef)

                        'COMMIT
                        ActTrn.Commit()
                        ' The count rises only after the transaction has committed.
                        WorCnt += 1
                    End Using

                    'COMPLETE DRAWING
                    GenDrawObjs.DbZoomExtents(MdsDbs)
                    ' DbZoomExtents runs on the side database before SaveAs writes it to DwgNam in
                    ' the format named by DwgVersion.AC1024.
                    MdsDbs.SaveAs(DwgNam, DwgVersion.AC1024)
                    Finally
                    MdsDbs.Dispose()
                    End Try

                End If
            Next

            'WORLD FILE CONVERSION COMPLETE
            EchoString(ActEdt, "DS> Total of (" & WorCnt.ToString & ") drawings created from world files.", True)

        End If

    End Sub

    ''' <summary>
    ''' Brings the chosen image's file to the front in a program already showing it, or otherwise
    ''' opens the file with its associated program. A running process counts as showing the file
    ''' when its main window title starts with the file name. A file missing from disk produces a
    ''' message box.
    ''' </summary>
    Public Sub WindowsView()

        'SET
        ActEdt.SetCommandHelp("")

        'GET IMAGE
        Dim ImgOid As ObjectId = GetOrSelectImage()
        If ImgOid.IsValid Then

            'STANDARD ROUTINE
            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                Dim CurImg As RasterImage = ImgOid.GetObject(OpenMode.ForRead)
                Dim CurDef As RasterImageDef = CurImg.ImageDefId.GetObject(OpenMode.ForRead)

                'GET FILE
                Dim UsFil As String = CurDef.ActiveFileName
                If File.Exists(UsFil) Then

                    'ITERATE THROUGH WINDOW TITLES LOOKING FOR A MATCH OF IMAGE
                    Dim AppId As Integer = 0
                    For Each MyoPrs As Process In Process.GetProcesses
                        ' The first process whose title starts with the name is used. Example: a
                        ' window title beginning a.png matches the file a.png.
                        If MyoPrs.MainWindowTitle.StartsWith(Path.GetFileName(UsFil)) Then AppId = MyoPrs.Id : Exit For
                    Next

                    'ALREADY OPEN
                    If AppId > 0 Then
                        AppActivate(AppId) 'APPLICATION HAS AN ID

                        'NOT OPEN
                    Else
                        ' Process.Start with a document path opens the file in the program
                        ' associated with its type.
                        Process.Start(UsFil) 'NO CURRENT VIEWER, START ONE
                    End If

                Else

                    'NO IMAGE FILE IS IN PATH AS ACTIVE FILENAME
                    MsgBox("Cannot Find Image", MsgBoxStyle.Exclamation, "RasterWorks")

                End If

                'COMMIT
                ActTrn.Commit()
            End Using
        End If

    End Sub

#End Region 'Planer Commands

End Module
