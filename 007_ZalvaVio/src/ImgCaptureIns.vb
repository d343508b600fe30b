' Captures a drawing region as a grid of screenshot tiles and inserts each tile back into the
' drawing as an image on a chosen layer. On load, the form restores settings from the registry,
' takes the tile size from the current view window and sets the target to the drawing extents.
' Each target change goes through ResWinCalc, which sizes a grid of whole tiles centred on the
' target. Accept zooms to each tile, saves the screen pixels through ScreenToFile, then inserts
' every file that exists. IsInit stops recalculation while the boxes are being filled.
Imports System.ComponentModel
Imports System.IO
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports DotNetSupp

Partial Public Class ImgCaptureIns
    ''' <summary>
    ''' Stays True until Load has filled the view size, so ResWinCalc does nothing before then; the
    ''' target handlers also raise it while they write the four boxes.
    ''' </summary>
    Dim IsInit As Boolean = True
    Dim ObjKey As String = "ImgCapIns"
    ''' <summary>
    ''' Set when the form instance is created, so the tile size reflects the view at that moment;
    ''' index 0 and index 2 are used as opposite corners.
    ''' </summary>
    Dim CurWin As List(Of PointXYZ) = ToPointXYZ(CurrWindow(ActEdt))
    Private Structure ImgRec
        Dim FilNam As String
        Dim InsPnt As PointXYZ
        Dim InsWid As Double
        Dim InsHgt As Double
    End Structure

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' The form is hidden first so it does not cover the drawing while the screen pixels are
        ' copied.
        Me.Hide()
        ' ImgRec is a Structure, so each Add stores a copy and reusing this one variable across
        ' tiles is sound.
        Dim ElmRec As New ImgRec
        Dim ElmLst As New List(Of ImgRec)
        ' Drops the last four characters of the drawing path, so "plan.dwg" with PNG gives tiles
        ' such as "plan-0002-0003.png" for row 2, column 3.
        Dim ScrNam As String = FullName(ActEdt).Substring(0, FullName(ActEdt).Length - 4)
        Dim CurPnt, TarPnt As PointXYZ
        'Calculate Grid
        For ResCnt = 1 To CInt(ResRow.Text)
            ' Rows climb upward from the result window's lower-left Y by one view height each, and
            ' columns step right by one view width, so the tiles touch edge to edge.
            If ResCnt = 1 Then
                CurPnt.Y = CDbl(ResLLY.Text)
            Else
                CurPnt.Y += CDbl(VueHgt.Text)
            End If
            'Now Build Along Row
            For ColCnt = 1 To CInt(ResCol.Text)
                Dim FilNam As String = ScrNam & "-" & Format(ResCnt, "0000") & "-" & Format(ColCnt, "0000") & "." & ImgFmt.Text.ToLower
                If ColCnt = 1 Then
                    CurPnt.X = CDbl(ResLLX.Text)
                Else
                    CurPnt.X += CDbl(VueWid.Text)
                End If
                TarPnt.X = CurPnt.X + CDbl(VueWid.Text)
                TarPnt.Y = CurPnt.Y + CDbl(VueHgt.Text)
                ZoomWindow(ActEdt, New Point3d(CurPnt.X, CurPnt.Y, 0), New Point3d(TarPnt.X, TarPnt.Y, 0), 0)
                ' The optional pause waits at the command prompt after each zoom and before the
                ' capture.
                If FrmPau.Checked Then
                    Dim Resp As String = ""
                    AcdApp.PmtGetString("DS> Press Any Key To Continue", Nothing, Resp)
                End If
                ScreenToFile(CurPnt, TarPnt, FilNam)
                GenSystem.DoEvents()
                ElmRec.FilNam = FilNam
                ElmRec.InsPnt = CurPnt
                ElmRec.InsHgt = CDbl(VueHgt.Text)
                ElmRec.InsWid = CDbl(VueWid.Text)
                ElmLst.Add(ElmRec)
            Next
        Next
        ' After capture, the view is zoomed to the whole result window before the images are
        ' inserted.
        CurPnt.X = CDbl(ResLLX.Text)
        CurPnt.Y = CDbl(ResLLY.Text)
        TarPnt.X = CDbl(ResURX.Text)
        TarPnt.Y = CDbl(ResURY.Text)
        ZoomWindow(ActEdt, New Point3d(CurPnt.X, CurPnt.Y, 0), New Point3d(TarPnt.X, TarPnt.Y, 0), 0)
        GenSystem.DoEvents()
        EchoString(ActEdt, "DS> Inserting Collected Images ... ", False)
        For Each ElmRec In ElmLst
            ' Tiles whose file was not written are skipped.
            If IO.File.Exists(ElmRec.FilNam) Then
                Dim CurObj As DsImageX = Nothing
                CurObj.ImgFil = ElmRec.FilNam
                CurObj.Height = ElmRec.InsHgt
                CurObj.Width = ElmRec.InsWid
                CurObj.InsPnt = ElmRec.InsPnt
                CurObj.Layer = UseLay.Text
                ImageAddX("", CurObj)
            End If
        Next
        EchoString(ActEdt, "DS> Inserting Collected Images ... Done.", True)
        Me.Close()
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs for both Accept and Cancel, because both end with Me.Close, so the format, layer and
    ''' pause choices are always saved.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RegPutValue("ZalvaVio", ObjKey, "ImgFmt", ImgFmt.Text)
        RegPutValue("ZalvaVio", ObjKey, "UseLay", UseLay.Text)
        RegPutValue("ZalvaVio", ObjKey, "FrmPau", FrmPau.Checked)
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        Me.Text = My.Application.Info.ProductName & " Capture & Insert"
        ImgFmt.Text = RegGetValue("ZalvaVio", ObjKey, "ImgFmt", "PNG")
        UseLay.Text = RegGetValue("ZalvaVio", ObjKey, "UseLay", ActiveLayer())
        FrmPau.Checked = RegGetValue("ZalvaVio", ObjKey, "FrmPau", False)
        VueHgt.Text = Format(CurWin(2).Y - CurWin(0).Y, "")
        VueWid.Text = Format(CurWin(2).X - CurWin(0).X, "")
        UseLay.Items.AddRange(LayerListX(False).ToArray)
        IsInit = False
        ' Puts the drawing extents into the target boxes and computes the first grid, because
        ' IsInit is now False.
        TarExt_Click(Nothing, Nothing)
    End Sub
    Private Sub ResWinCalc()
        If IsInit Then Exit Sub
        ' When the lower-left X text is exactly "1E+20", nothing is computed and Accept stays
        ' disabled.
        If TarLLX.Text <> "1E+20" Then
            Dim TarHgt As Double = CDbl(TarURY.Text) - CDbl(TarLLY.Text)
            Dim TarWid As Double = CDbl(TarURX.Text) - CDbl(TarLLX.Text)
            ' Rows are Fix(height/view)+1. For example, 250/100 gives 3, and an exact 200/100 also
            ' gives 3, with one extra tile.
            ResRow.Text = CStr(Fix(TarHgt / CDbl(VueHgt.Text)) + 1)
            ResCol.Text = CStr(Fix(TarWid / CDbl(VueWid.Text)) + 1)
            Dim ResHgt As Double = CInt(ResRow.Text) * CDbl(VueHgt.Text)
            Dim ResWid As Double = CInt(ResCol.Text) * CDbl(VueWid.Text)
            ' Half of the surplus goes on each side, so the result window is centred. For a 250
            ' wide target with 100 wide tiles, ResWid is 300 and each side gains 25.
            ResLLX.Text = CStr(CDbl(TarLLX.Text) - ((ResWid - TarWid) * 0.5))
            ResLLY.Text = CStr(CDbl(TarLLY.Text) - ((ResHgt - TarHgt) * 0.5))
            ResURX.Text = CStr(CDbl(TarURX.Text) + ((ResWid - TarWid) * 0.5))
            ResURY.Text = CStr(CDbl(TarURY.Text) + ((ResHgt - TarHgt) * 0.5))
            Accept.Enabled = True
        Else
            Accept.Enabled = False
        End If
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
    Private Sub TarPik_Click(sender As Object, e As EventArgs) Handles TarPik.Click
        Dim LLPnt, URPnt, TmpPnt As PointXYZ
        If Not AcdApp.PmtGetPoint("First Corner: ", LLPnt, TmpPnt, False, False) Then Exit Sub
        If Not AcdApp.PmtGetCorner("Other Corner: ", TmpPnt, URPnt) Then Exit Sub
        IsInit = True
        ' Min and Max order the corners, so the two points can be picked in any order.
        TarLLX.Text = Math.Min(TmpPnt.X, URPnt.X)
        TarLLY.Text = Math.Min(TmpPnt.Y, URPnt.Y)
        TarURX.Text = Math.Max(TmpPnt.X, URPnt.X)
        TarURY.Text = Math.Max(TmpPnt.Y, URPnt.Y)
        IsInit = False
        ResWinCalc()
    End Sub
    Private Sub TarExt_Click(sender As Object, e As EventArgs) Handles TarExt.Click
        IsInit = True
        Dim ExtMin = Bricscad.ApplicationServices.Application.GetSystemVariable("EXTMIN")
        Dim ExtMax = Bricscad.ApplicationServices.Application.GetSystemVariable("EXTMAX")
        TarLLX.Text = ExtMin(0).ToString
        TarLLY.Text = ExtMin(1).ToString
        TarURX.Text = ExtMax(0).ToString
        TarURY.Text = ExtMax(1).ToString
        IsInit = False
        ResWinCalc()
    End Sub
    Private Sub TarLim_Click(sender As Object, e As EventArgs) Handles TarLim.Click
        IsInit = True
        Dim ExtMin = Bricscad.ApplicationServices.Application.GetSystemVariable("LIMMIN")
        Dim ExtMax = Bricscad.ApplicationServices.Application.GetSystemVariable("LIMMAX")
        TarLLX.Text = ExtMin(0).ToString
        TarLLY.Text = ExtMin(1).ToString
        TarURX.Text = ExtMax(0).ToString
        TarURY.Text = ExtMax(1).ToString
        IsInit = False
        ResWinCalc()
    End Sub
    Private Sub TarObj_Click(sender As Object, e As EventArgs) Handles TarObj.Click
        ' The form is disabled and hidden during the pick, then restored whether or not an object
        ' was selected.
        Me.Enabled = False
        Me.Hide()
        Dim ObjId As Long
        Dim ObjPnt As New PointXYZ
        If AcdApp.PmtGetObject("DS> Select Object: ", ObjId, ObjPnt, "*", "") Then
            Dim BotLft As PointXYZ = Nothing
            Dim TopRgt As PointXYZ = Nothing
            IsInit = True
            ObjBoundingBoxX(ObjId, BotLft, TopRgt)
            TarLLX.Text = BotLft.X.ToString
            TarLLY.Text = BotLft.Y.ToString
            TarURX.Text = TopRgt.X.ToString
            TarURY.Text = TopRgt.Y.ToString
            IsInit = False
            ResWinCalc()
        End If
        Me.Enabled = True
        Me.Show()
    End Sub

    ''' <summary>
    ''' Typed corner values are applied when one of the four boxes loses focus and validates.
    ''' </summary>
    Private Sub TarWinValidating(sender As Object, e As CancelEventArgs) Handles TarURX.Validating, TarURY.Validating, TarLLX.Validating, TarLLY.Validating
        ResWinCalc()
    End Sub


#Region "Insert-Capture"


    ''' <summary>
    ''' Creates Image File From Drawing
    ''' </summary>
    ''' <param name="PntOne">First Corner Of View</param>
    ''' <param name="PntTwo">Second Corner Of View</param>
    ''' <returns>File Saved Successfully</returns>
    Public Function ScreenToFile(PntOne As PointXYZ, PntTwo As PointXYZ, FilNam As String) As Boolean
        ScreenToFile = False
        Dim CurDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim ActVue As Integer = CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("CVPORT"))
        Dim CurWin As IntPtr = CurDoc.Window.Handle

        Dim LLPnt, URPnt As System.Drawing.Point
        LLPnt = ScreenFromDrawingPoint(ActEdt, CurWin, XYZ2P3D(PntOne), CShort(ActVue), True)
        URPnt = ScreenFromDrawingPoint(ActEdt, CurWin, XYZ2P3D(PntTwo), CShort(ActVue), True)
        ' Screen Y grows downward, so the drawing's lower-left maps to the larger pixel Y. Taking
        ' the minimum of each axis gives the top-left start, and the absolute differences give the
        ' size.
        Dim StPnt As New System.Drawing.Point(Math.Min(LLPnt.X, URPnt.X), Math.Min(LLPnt.Y, URPnt.Y))
        Dim StSiz As New System.Drawing.Size(Math.Abs(LLPnt.X - URPnt.X), Math.Abs(LLPnt.Y - URPnt.Y))
        ' A zero width or height here makes the Bitmap constructor throw, so the function then
        ' ends by exception instead of returning False.
        Using WinBit As New Drawing.Bitmap(StSiz.Width, StSiz.Height)
            Using Gr As Drawing.Graphics = Drawing.Graphics.FromImage(WinBit)
                Gr.CopyFromScreen(StPnt.X, StPnt.Y, 0, 0, StSiz, Drawing.CopyPixelOperation.SourceCopy)
                ' The image format comes from the file extension, so the name built in Accept
                ' decides the encoding.
                WinBit.Save(FilNam, FormatByExt(Path.GetExtension(FilNam)))
                ' True is set only after Save returns without an exception.
                ScreenToFile = True
            End Using
        End Using
    End Function
    Private Function ScreenFromDrawingPoint(ed As Editor, _
         hWnd As IntPtr, _
         pt As Teigha.Geometry.Point3d, _
         vpNum As Short, _
         useUcs As Boolean) _
         As System.Drawing.Point
        Dim ptClient As System.Drawing.Point
        ' IIf evaluates both branches, so TransformBy always runs. With useUcs, the point is
        ' mapped through the current UCS matrix before projection.
        Dim pt3d As Teigha.Geometry.Point3d = _
            CType(IIf(useUcs = True, _
            pt.TransformBy(ed.CurrentUserCoordinateSystem), _
            pt), Teigha.Geometry.Point3d)
        ' PointToScreen gives coordinates relative to the viewport's client area, and the ByRef
        ' ClientToScreen call then shifts them to absolute screen pixels for CopyFromScreen.
        ptClient = ed.PointToScreen(pt3d, CInt(vpNum))
        ClientToScreen(hWnd, ptClient)
        ScreenFromDrawingPoint = ptClient
    End Function
    Private Declare Function ClientToScreen Lib "user32.dll" _
        (ByVal hWnd As IntPtr, ByRef pt As System.Drawing.Point) As Boolean
#End Region


End Class
