' Exports chosen drawing objects to a Windows metafile by running the editor's WMFOUT command, and
' rebuilds entities inside a block definition from the text records WmfExtract returns for a
' metafile. Export saves the view and the FIELDDISPLAY and PICKSTYLE system variables, zooms and
' preselects the objects, runs the command, then restores what it changed. Import reads source
' extents from the first record, turns later Line, Polyline and Text records, whose fields are
' split on the broken-bar character, into entities, and skips anything else. Every coordinate is
' shifted by the extents' minimum point with Y mirrored. Both work under the active database's top
' transaction.
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp
Imports System.Drawing

Public Module GenMetafile

#Region "Export"

    ''' <summary>
    ''' Returns True when WmfFil exists after the command; the file is deleted first so a stale file
    ''' cannot count as success.
    ''' </summary>
    Public Function ExportWMF(OidLst As List(Of ObjectId),
                             WmfFil As String,
                             Optional ZomObj As Boolean = True) As Boolean

        ExportWMF = False

        Dim Edt As Editor = DocumentManager.MdiActiveDocument.Editor
        Dim CurFld As Integer
        Dim CurPen As Integer
        Dim CurTra As Transaction
        Dim CurVew As ViewTableRecord
        Dim Ext As Extents3d

        CurVew = Edt.GetCurrentView
        ' Both values are kept for restoring after the export and set to 0 while it runs.
        CurFld = CInt(GetSystemVariable("FIELDDISPLAY"))
        CurPen = CInt(GetSystemVariable("PICKSTYLE"))
        CurTra = ActDbs.TransactionManager.TopTransaction
        SetSystemVariable("FIELDDISPLAY", 0)
        SetSystemVariable("PICKSTYLE", 0)
        If ZomObj Then
            ' Zooms to the objects' extents, with 0.05 passed to ZoomWindow as its last argument.
            Ext = SupExtEditor.Extents(ActEdt, OidLst)
            ZoomWindow(ActEdt, Ext.MinPoint, Ext.MaxPoint, 0.05)
        End If
        ' The objects become the implied selection before the command is sent.
        Edt.SetImpliedSelection(OidLst.ToArray)
        Edt.SelectImplied()
        Edt.UpdateScreen()

        ' DoEvents processes pending messages so the zoom and selection take effect before the
        ' command runs.
        DoEvents()
        File.Delete(WmfFil)

        Using Rlt As New ResultBuffer
            Rlt.Add(New TypedValue(5005, "_WMFOUT"))
            ' Arguments are the command name, the target file and an empty string answering the
            ' command's next prompt.
            Rlt.Add(New TypedValue(5005, WmfFil))
            Rlt.Add(New TypedValue(5005, ""))
            RunCommand(Rlt)
        End Using
        ' Two escape characters cancel any prompt still open after the command.
        SendCommand(ActEdt, Chr(27) & Chr(27), False, True, True)
        SetSystemVariable("FIELDDISPLAY", CurFld)
        SetSystemVariable("PICKSTYLE", CurPen)
        ' The view is put back only when it was changed by the zoom; CurVew is disposed either
        ' way.
        If ZomObj Then Edt.SetCurrentView(CurVew)
        CurVew.Dispose()
        ExportWMF = File.Exists(WmfFil)
    End Function

#End Region

#Region "Import"

    ''' <summary>
    ''' Returns the ObjectIds of the entities added to BlkDef in record order, or an empty list when
    ''' the file is missing or fewer than two records come back.
    ''' </summary>
    Public Function ImportWMF(BlkDef As BlockTableRecord, WmfFil As String) As List(Of ObjectId)

        ImportWMF = New List(Of ObjectId)

        Dim CurTra As Transaction
        Dim LinCnt As Integer
        Dim LinLst As List(Of String)

        CurTra = ActDbs.TransactionManager.TopTransaction
        If File.Exists(WmfFil) Then

            LinLst = WmfExtract(WmfFil)

            If LinLst.Count > 1 Then

                Dim Aln As String
                Dim Ext As Extents3d
                Dim ExgLst As List(Of String)
                Dim Mip, Map As Point3d

                ' Text after the first record's first seven characters is minX,minY,maxX,maxY.
                ' Example: 10,20,110,80 gives extents from (10,20) to (110,80).
                Aln = LinLst(0).Substring(7)
                ExgLst = New List(Of String)(Aln.Split(","c))
                Mip = New Point3d(ToDouble(ExgLst(0)), ToDouble(ExgLst(1)), 0)
                Map = New Point3d(ToDouble(ExgLst(2)), ToDouble(ExgLst(3)), 0)
                Ext = New Extents3d(Mip, Map)
                ' Removed so the loop sees only drawing records.
                LinLst.RemoveAt(0)
                For Each LinStr As String In LinLst
                    If LinStr.StartsWith("Line") Then

                        Dim AciCol As Integer
                        Dim CrdLst As List(Of String)
                        Dim EndWid As Single
                        Dim FldLst As List(Of String)
                        Dim Lin As Line
                        Dim LinOid As ObjectId
                        Dim Sta As Point3d
                        Dim StaLin As String
                        Dim Stp As Point3d
                        Dim x1, x2, y1, y2 As Double

                        ' A Line record after "Line " is colour¦width¦x1,y1,x2,y2, with the colour as an
                        ' OLE colour value.
                        StaLin = LinStr.Substring(5)
                        FldLst = New List(Of String)(StaLin.Split("¦"c))
                        AciCol = CInt(FldLst(0))
                        EndWid = CSng(FldLst(1))
                        CrdLst = New List(Of String)(FldLst(2).Split(","c))
                        ' X is measured from the extents' left edge and Y is mirrored about the
                        ' minimum Y. Example: with minimum (10,20), the point 30,50 becomes
                        ' (20,-30).
                        x1 = ToDouble(CrdLst(0)) - Ext.MinPoint.X
                        y1 = Ext.MinPoint.Y - CDbl(CrdLst(1))
                        x2 = ToDouble(CrdLst(2)) - Ext.MinPoint.X
                        y2 = Ext.MinPoint.Y - CDbl(CrdLst(3))
                        Sta = New Point3d(x1, y1, 0)
                        Stp = New Point3d(x2, y2, 0)
                        LinOid = AddLine(BlkDef, Sta, Stp)
                        Lin = CType(LinOid.GetObject(OpenMode.ForWrite), Line)
                        ' The OLE colour becomes a Color, and ClosestACI's result is used as the
                        ' colour index.
                        Lin.ColorIndex = ClosestACI(ColorTranslator.FromOle(AciCol))
                        ImportWMF.Add(Lin.ObjectId)
                    ElseIf LinStr.StartsWith("Polyline") Then

                        Dim ClsPlo As Boolean
                        Dim Col As Integer
                        Dim PloLst As List(Of Point3d)
                        Dim CrdLst As List(Of String)
                        Dim FldLst As List(Of String)
                        Dim StpLin As String
                        Dim Wid As Single
                        Dim x1, v1 As Double

                        PloLst = New List(Of Point3d)
                        ' Fields after "Polyline " are colour, width, then one x,y pair per
                        ' vertex.
                        StpLin = LinStr.Substring(9)
                        FldLst = New List(Of String)(StpLin.Split("¦"c))
                        Col = CInt(FldLst(0))
                        ' Colour and width are removed so only vertex fields remain for the loop.
                        FldLst.RemoveAt(0)
                        Wid = CSng(FldLst(0))
                        FldLst.RemoveAt(0)
                        For Each CrdStr As String In FldLst
                            CrdLst = New List(Of String)(CrdStr.Split(","c))
                            x1 = ToDouble(CrdLst(0)) - Ext.MinPoint.X
                            v1 = Ext.MinPoint.Y - CDbl(CrdLst(1))
                            PloLst.Add(New Point3d(x1, v1, 0))
                        Next
                        ' A list IsClosed accepts is passed through Closed with tolerance 1e-8
                        ' before the area tests.
                        PurgeSequential(PloLst)
                        ClsPlo = IsClosed(PloLst)
                        If ClsPlo Then
                            PloLst = Closed(PloLst, False, 0.00000001)
                        End If
                        ' Only shapes covering less than 97.5% of the extents' area produce
                        ' anything. Example: a 50 by 30 shape in 100 by 60 extents has ratio
                        ' 1500/6000 = 0.25 and passes.
                        If DivideBy(Math.Abs(Area(PloLst)), Math.Abs(Area2D(Ext))) < 0.975 Then
                            ' When OrthoBox accepts the points, a Solid over their bounding box is
                            ' added instead, and the list is cleared so no hatch is made as well.
                            If OrthoBox(PloLst) Then
                                Dim Box As Extents3d
                                Dim Cor As List(Of Point3d)
                                Dim Sdx As Solid
                                Box = SupExtPoint3d.Extents(PloLst)
                                Cor = Points2D(Box)
                                Sdx = AddSolid(BlkDef, Cor)
                                Sdx.ColorIndex = ClosestACI(ColorTranslator.FromOle(Col))
                                ImportWMF.Add(Sdx.ObjectId)
                                PloLst.Clear()
                            End If
                            If PloLst.Count > 0 Then
                                ' Open polylines that are not boxes produce no entity.
                                If ClsPlo Then
                                    Dim Hat As Hatch
                                    Hat = AddHatch(BlkDef, PloLst, "SOLID", 1, 0, False, False)
                                    Hat.ColorIndex = ClosestACI(ColorTranslator.FromOle(Col))
                                    ' A hatch covering between 90% and 97.5% of the extents is
                                    ' moved beneath the block's other entities.
                                    If DivideBy(Math.Abs(Area(PloLst)), Math.Abs(Area2D(Ext))) > 0.9 Then
                                        MoveToBottom(BlkDef, Hat.ObjectId)
                                    End If
                                    ImportWMF.Add(Hat.ObjectId)
                                End If
                            End If
                        End If
                    ElseIf LinStr.StartsWith("Text") Then

                        Dim Aci As Integer
                        Dim CrdLst As List(Of String)
                        Dim FldLst As List(Of String)
                        Dim StpLin As String
                        Dim Txt As MText
                        Dim TxtOid As ObjectId
                        Dim Siz As Single
                        Dim Ste As String
                        Dim StrTxt As String
                        Dim Ubi As Point3d
                        Dim x1, v1 As Double

                        ' Fields after "Text " are colour, size, x,y position, the string, then an
                        ' attachment code.
                        StpLin = LinStr.Substring(5)
                        FldLst = New List(Of String)(StpLin.Split("¦"c))
                        Aci = CInt(FldLst(0))
                        Siz = CSng(FldLst(1))
                        CrdLst = New List(Of String)(FldLst(2).Split(","c))
                        x1 = ToDouble(CrdLst(0)) - Ext.MinPoint.X
                        v1 = Ext.MinPoint.Y - CDbl(CrdLst(1))
                        Ubi = New Point3d(x1, v1, 0)
                        StrTxt = FldLst(3)
                        Ste = FldLst(4)
                        TxtOid = AddMtext(BlkDef, Ubi, 0, AttachmentPoint.TopLeft, StrTxt)
                        Txt = CType(TxtOid.GetObject(OpenMode.ForWrite), MText)
                        ' Location and rotation are set again after creation; unknown attachment
                        ' codes fall back to top left.
                        Txt.Location = Ubi
                        Txt.Rotation = 0
                        Select Case Ste
                            Case "BL" : Txt.Attachment = AttachmentPoint.BottomLeft
                            Case "MC" : Txt.Attachment = AttachmentPoint.MiddleCenter
                            Case "MR" : Txt.Attachment = AttachmentPoint.MiddleRight
                            Case "BL" : Txt.Attachment = AttachmentPoint.BottomLeft
                            Case "TL" : Txt.Attachment = AttachmentPoint.TopLeft
                            Case Else : Txt.Attachment = AttachmentPoint.TopLeft
                        End Select
                        Txt.ColorIndex = ClosestACI(ColorTranslator.FromOle(Aci))
                        ' Text height is 0.65 of the recorded size.
                        Txt.TextHeight = Siz * 0.65
                        ImportWMF.Add(Txt.ObjectId)
                    End If
                Next
            End If
        End If

    End Function

#End Region

#Region "Graphic Fields"

    Private WmfCol As Long
    Private WmfPos As Point
    Private WmfWid As Integer
    Private WmfInv As Boolean
    Private WmfLst As List(Of String)
    Private WmfFnt As Font

#End Region

#Region "Graphic functions"

    Private WmfExt As Extents3d
    Private WmfAli As String

#End Region

End Module
