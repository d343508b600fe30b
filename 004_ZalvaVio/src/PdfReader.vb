' Holds shared option and fragment structures and private helpers for turning PDF4NET content into
' the program's GenTypeDef.PointXYZ geometry and text. Pdf2Pnt flips PDF coordinates into point
' space. BezierCurve samples a cubic curve into an 11-point polyline. ColorNumber folds PDF colors
' from several color spaces into one RGB number. FontTextBuild maps PDF font names to
' installed-font names with "|b1"/"|i1" style flags and wraps the text in a "{\f...;...}" string.
' CompPntInd, DistanceX, PntEqual and Rad2DegX sort, measure and compare points and convert
' angles.
Imports GenTypeDef.PointXYZ
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Graphics.Text
Imports O2S.Components.PDF4NET.Graphics.Shapes
Imports O2S.Components.PDF4NET.Graphics.ColorSpaces

Public Module PdfReader

#Region "Public Definitions"
    Public Structure PdfProcSpecs

        Dim BakSol As Boolean
        Dim CnvRnd As Boolean
        Dim ImgCon As Boolean
        Dim ImgExt As String
        Dim ImgVec As Boolean
        Dim ImpFil As Boolean
        Dim ImpImg As Boolean
        Dim ImgOcr As Boolean
        Dim ImpPth As Boolean
        Dim ImpTxt As Boolean
        Dim SubFol As String
        Dim TotPix As Integer
        Dim TxtPar As Boolean
        Dim UseWgt As Boolean

    End Structure

    Public Structure TextFrag

        Dim VerPos As Double
        Dim HorPos As Double
        Dim MtxInd As Integer

        ''' <summary>
        ''' Sets only MtxInd. VerPos and HorPos stay at 0 until assigned.
        ''' </summary>
        Public Sub New(ByVal IndVal As Integer)

            Me.MtxInd = IndVal

        End Sub

    End Structure
#End Region

#Region "Private Definitions"
    ''' <summary>
    ''' Pairs a point with an array index. CompPntInd orders these by InsPnt alone and never looks
    ''' at ArrInd.
    ''' </summary>
    Private Structure PntIndType

        Dim InsPnt As GenTypeDef.PointXYZ
        Dim ArrInd As Integer

    End Structure

    Private Structure ImgOcrType

        Dim TopLft As GenTypeDef.PointXYZ
        Dim BotRgt As GenTypeDef.PointXYZ

        Dim BoxHgt As Double
        Dim BoxWid As Double

        Dim TxtStr As String
        Dim RotAng As Double

    End Structure
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Converts the four control points to power-basis coefficients C=3(P2-P1), B=3(P3-P2)-C and
    ''' A=P4-P1-C-B, then evaluates A·t³+B·t²+C·t+P1. For example, P1=(0,0), P2=(0,1), P3=(1,1) and
    ''' P4=(1,0) give x(0.5)=0.5 and y(0.5)=0.75.
    ''' </summary>
    Private Function BezierCurve(ByVal FrmPt1 As GenTypeDef.PointXYZ, ByVal FrmPt2 As GenTypeDef.PointXYZ, ByVal FrmPt3 As GenTypeDef.PointXYZ, ByVal FrmPt4 As GenTypeDef.PointXYZ) As List(Of GenTypeDef.PointXYZ)

        Dim CoeAx, CoeAy, CoeBx, CoeBy, CoeCx, CoeCy As Double
        Dim PntLst As New List(Of GenTypeDef.PointXYZ)

        CoeCx = 3 * (FrmPt2.X - FrmPt1.X)
        CoeBx = 3 * (FrmPt3.X - FrmPt2.X) - CoeCx
        CoeAx = FrmPt4.X - FrmPt1.X - CoeCx - CoeBx

        CoeCy = 3 * (FrmPt2.Y - FrmPt1.Y)
        CoeBy = 3 * (FrmPt3.Y - FrmPt2.Y) - CoeCy
        CoeAy = FrmPt4.Y - FrmPt1.Y - CoeCy - CoeBy

        Dim XVal, YVal As Double
        Dim TVal As Double = 0

        ' Steps t by 0.1 from 0. Ten additions of 0.1 come to about 0.9999999999999999, which
        ' still passes the <= 1 test, so the list holds 11 points with the last at the curve's
        ' end. Endpoint accuracy rests on that rounding.
        Do
            XVal = CoeAx * Math.Pow(TVal, 3) + CoeBx * Math.Pow(TVal, 2) + CoeCx * TVal + FrmPt1.X
            YVal = CoeAy * Math.Pow(TVal, 3) + CoeBy * Math.Pow(TVal, 2) + CoeCy * TVal + FrmPt1.Y
            PntLst.Add(New GenTypeDef.PointXYZ(XVal, YVal))
            TVal += 0.1
        Loop While TVal <= 1

        Return PntLst

    End Function

    ''' <summary>
    ''' Returns a number built with VB's RGB (red + green·256 + blue·65536), or 0, which is black,
    ''' when PdfCol is Nothing. Gray and ICC components are scaled from 0–1 to 0–255.
    ''' </summary>
    Private Function ColorNumber(ByVal PdfCol As PDFColor) As Long

        Dim ColNum As Long = 0

        If PdfCol IsNot Nothing Then
            If PdfCol.ColorSpace.Type = PDFColorSpaceType.DeviceGray Then
                Dim GryCol As PDFGrayColor = CType(PdfCol, PDFGrayColor)
                ColNum = RGB(CInt(GryCol.G * 255), CInt(GryCol.G * 255), CInt(GryCol.G * 255))
            ElseIf PdfCol.ColorSpace.Type = PDFColorSpaceType.DeviceCmyk Then
                Dim KVal, CVal, MVal, YVal As Integer
                Dim CmyCol As PDFCmykColor = CType(PdfCol, PDFCmykColor)
                CVal = CInt(CmyCol.C * 255)
                MVal = CInt(CmyCol.M * 255)
                YVal = CInt(CmyCol.Y * 255)
                KVal = CInt(CmyCol.K * 255)
                ' Applies R=(255-C)(255-K)\255 with integer division, and the same for G and B.
                ' For C=0.5 and M=Y=K=0, CInt(127.5) rounds to 128, giving (127,255,255). Full K
                ' (255) goes straight to black.
                If KVal <> 255 Then
                    Dim BluVal, GrnVal As Integer
                    Dim RedVal As Integer = (255 - CVal) * (255 - KVal) \ 255
                    GrnVal = (255 - MVal) * (255 - KVal) \ 255
                    BluVal = (255 - YVal) * (255 - KVal) \ 255
                    ColNum = RGB(RedVal, GrnVal, BluVal)
                Else
                    ColNum = RGB(0, 0, 0)
                End If
            ElseIf PdfCol.ColorSpace.Type = PDFColorSpaceType.ICC Then
                Dim IccCol As PDFICCColor = CType(PdfCol, PDFICCColor)
                ' A one-component ICC color is treated as gray. Otherwise the first three
                ' components become red, green and blue.
                If IccCol.ColorComponents.Length = 1 Then
                    ColNum = RGB(CInt(IccCol.ColorComponents(0) * 255), CInt(IccCol.ColorComponents(0) * 255), CInt(IccCol.ColorComponents(0) * 255))
                Else
                    ColNum = RGB(CInt(IccCol.ColorComponents(0) * 255), CInt(IccCol.ColorComponents(1) * 255), CInt(IccCol.ColorComponents(2) * 255))
                End If
            ElseIf PdfCol.ColorSpace.Type = PDFColorSpaceType.Separation Then
                Dim SepCol As PDFSeparationColor = CType(PdfCol, PDFSeparationColor)
                ' Inverts the tint, so tint 1 gives 0 (black) and tint 0 gives 255 (white).
                Dim TntVal As Short = CShort(255 - SepCol.Tint * 255)
                ColNum = RGB(TntVal, TntVal, TntVal)
            ElseIf PdfCol.ColorSpace.Type = PDFColorSpaceType.CalRgb Then
                Dim CalCol As PDFCalRgbColor = CType(PdfCol, PDFCalRgbColor)
                ' CalRgb channel values are passed without scaling, unlike the gray, CMYK and ICC
                ' branches.
                ColNum = RGB(CInt(CalCol.Red), CInt(CalCol.Green), CInt(CalCol.Blue))
            Else
                ' Every remaining color-space type is handled as PDFRgbColor, and its R, G and B
                ' go into RGB unchanged.
                Dim RgbCol As PDFRgbColor = CType(PdfCol, PDFRgbColor)
                ColNum = RGB(RgbCol.R, RgbCol.G, RgbCol.B)
            End If
        End If

        Return ColNum

    End Function

    ''' <summary>
    ''' A Comparison for sorting: larger Y comes first, and equal Y falls back to smaller X first.
    ''' For example, (1,10) sorts before (5,10), which sorts before (0,3). Identical X and Y return
    ''' 0.
    ''' </summary>
    Private Function CompPntInd(ByVal ImgOne As PntIndType, ByVal ImgTwo As PntIndType) As Integer

        If ImgOne.InsPnt.Y = ImgTwo.InsPnt.Y AndAlso ImgOne.InsPnt.X = ImgTwo.InsPnt.X Then Return 0
        If ImgOne.InsPnt.Y > ImgTwo.InsPnt.Y Then Return -1
        If ImgOne.InsPnt.Y = ImgTwo.InsPnt.Y AndAlso ImgOne.InsPnt.X < ImgTwo.InsPnt.X Then Return -1
        Return 1

    End Function

    ''' <summary>
    ''' Planar distance from X and Y only. For example, (0,0) to (3,4) gives 5.
    ''' </summary>
    Private Function DistanceX(ByVal Point1 As GenTypeDef.PointXYZ, ByVal Point2 As GenTypeDef.PointXYZ, Optional ByVal Use3D As Boolean = False) As Double

        Dim DltX As Double = Point2.X - Point1.X
        Dim DltY As Double = Point2.Y - Point1.Y
        Return Math.Sqrt(DltY * DltY + DltX * DltX)

    End Function

    Private Function FontTextBuild(ByVal FntNam As String, ByVal TxtStr As String) As String

        Dim RetStr As String

        ' Standard Times and Helvetica names map directly. Any other name has tokens stripped,
        ' including every "0" digit, then is rewritten by ordered replacements.
        Select Case FntNam
            Case "Helvetica"
                FntNam = "Arial"
            Case "Times"
                FntNam = "Times New Roman"
            Case "Times-Bold"
                FntNam = "Times New Roman|b1"
            Case "Times-BoldItalic"
                FntNam = "Times New Roman|b1|i1"
            Case "Times-Italic"
                FntNam = "Times New Roman|i1"
            Case "Times-Roman"
                FntNam = "Times New Roman"
            Case Else
                FntNam = FntNam.Replace("Normal", "")
                FntNam = FntNam.Replace("MT", "")
                FntNam = FntNam.Replace("PS", "")
                FntNam = FntNam.Replace("0", "")
                FntNam = FntNam.Replace("-", "")
                FntNam = FntNam.Replace(",", "")
                FntNam = FntNam.Replace("ArialNarrow", "Arial Narrow")
                FntNam = FntNam.Replace("CenturyGothic", "Century Gothic")
                FntNam = FntNam.Replace("CourierNew", "Courier New")
                FntNam = FntNam.Replace("Helvetica", "Arial")
                ' Must run before the plain "Switzerland" replacement. Otherwise
                ' "SwitzerlandNarrow" would become "ArialNarrow" after the "ArialNarrow" fix above
                ' has already run, and keep no space.
                FntNam = FntNam.Replace("SwitzerlandNarrow", "Arial Narrow")
                FntNam = FntNam.Replace("Switzerland", "Arial")
                FntNam = FntNam.Replace("TimesNewRoman", "Times New Roman")
                FntNam = FntNam.Replace("TimesRoman", "Times New Roman")
                FntNam = FntNam.Replace("NetworkEngineer2NE2", "Wingdings")
                FntNam = FntNam.Replace("Wingdings2", "Wingdings 2")
                ' Style words become flags at the end. For example, "Arial-BoldItalic" loses "-"
                ' and becomes "Arial|b1|i1".
                FntNam = FntNam.Replace("BoldItalic", "|b1|i1")
                FntNam = FntNam.Replace("Bold", "|b1")
                FntNam = FntNam.Replace("Italic", "|i1")
        End Select

        If FntNam = "TimesBold" Then FntNam = "Times New Roman|b1"

        ' Produces "{\f" + font + ";" + trimmed text + "}". For example, "Times-Italic" with "  Hi
        ' " gives "{\fTimes New Roman|i1;Hi}".
        RetStr = "{\f"
        RetStr &= FntNam
        RetStr &= ";"
        RetStr &= TxtStr.Trim()
        RetStr &= "}"

        Return RetStr

    End Function

    Private Function Pdf2Pnt(ByVal PdfPnt As PDFPoint) As GenTypeDef.PointXYZ

        ' Keeps X and negates Y, so PDF (72,700) becomes (72,-700).
        Dim RetPnt As New GenTypeDef.PointXYZ(0 + PdfPnt.X, 0 - PdfPnt.Y)
        Return RetPnt

    End Function

    Private Function PntEqual(ByVal ChkPt1 As GenTypeDef.PointXYZ, ByVal ChkPt2 As GenTypeDef.PointXYZ, ByVal ConElv As Boolean, Optional ByVal ErrDis As Double = 0.00000001) As Boolean

        Dim RetVal As Boolean

        ' Both X and Y must differ by strictly less than ErrDis (default 1e-8), so a difference of
        ' exactly ErrDis counts as unequal. Z is checked only when ConElv is True.
        If Math.Abs(ChkPt1.X - ChkPt2.X) < ErrDis AndAlso Math.Abs(ChkPt1.Y - ChkPt2.Y) < ErrDis Then
            If ConElv Then
                If Math.Abs(ChkPt1.Z - ChkPt2.Z) < ErrDis Then RetVal = True
            Else
                RetVal = True
            End If
        End If

        Return RetVal

    End Function

    Private Function Rad2DegX(ByVal InVal As Double) As Double

        ' Zero is returned directly. Any other value is scaled by 180/π, so π gives 180.
        If InVal = 0 Then
            Return 0
        Else
            Return InVal / Math.PI * 180
        End If

    End Function
#End Region

End Module
