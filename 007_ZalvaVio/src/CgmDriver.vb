' CgmDriver: reading of binary CGM (Computer Graphics Metafile, ISO 8632-3) records for
' ImpCmdUtils.LoadFileData: a record's class, id and parameter bytes, and the big-endian numbers
' that the parameters hold.

Imports System.IO

Namespace CgmDriver

    ''' <summary>One metafile element: its class, its id and its parameters.</summary>
    Public Class Command
        Public Property ElementClass As Integer
        Public Property ElementID As Integer
        Public Property Parameters As Stream = New MemoryStream

        ''' <summary>
        ''' Reads the element at the stream's position: a header word (class in bits 15-12, id in
        ''' bits 11-5, length in bits 4-0; length 31 means a long form, whose next words give the
        ''' length of each partition in bits 14-0 and whether another follows in bit 15), then the
        ''' parameters, padded to an even count of bytes.
        ''' </summary>
        Public Sub LoadRecord(ByVal SrcStr As Stream)
            Dim HdrWrd As Integer = BinaryUtil.ReadWord(SrcStr)
            ElementClass = (HdrWrd >> 12) And &HF
            ElementID = (HdrWrd >> 5) And &H7F
            Dim ParLen As Integer = HdrWrd And &H1F
            Dim ParStr As New MemoryStream
            If ParLen < 31 Then
                CopyBytes(SrcStr, ParStr, ParLen)
            Else
                Dim MorPrt As Boolean = True
                While MorPrt
                    Dim PrtWrd As Integer = BinaryUtil.ReadWord(SrcStr)
                    MorPrt = (PrtWrd And &H8000) <> 0
                    CopyBytes(SrcStr, ParStr, PrtWrd And &H7FFF)
                End While
            End If
            ParStr.Position = 0
            Parameters = ParStr
        End Sub

        Private Shared Sub CopyBytes(ByVal SrcStr As Stream, ByVal DstStr As Stream, ByVal BytCnt As Integer)
            Dim BytBuf(BytCnt - 1) As Byte
            Dim RedCnt As Integer = 0
            While RedCnt < BytCnt
                Dim CurCnt As Integer = SrcStr.Read(BytBuf, RedCnt, BytCnt - RedCnt)
                If CurCnt <= 0 Then Throw New EndOfStreamException
                RedCnt += CurCnt
            End While
            DstStr.Write(BytBuf, 0, BytCnt)
            ' Parameters of odd length are followed by one byte of padding.
            If BytCnt Mod 2 = 1 AndAlso SrcStr.Position < SrcStr.Length Then SrcStr.ReadByte()
        End Sub
    End Class

    ''' <summary>Big-endian numbers of a CGM record.</summary>
    Public NotInheritable Class BinaryUtil
        Private Sub New()
        End Sub

        ''' <summary>An unsigned 16-bit word.</summary>
        Public Shared Function ReadWord(ByVal SrcStr As Stream) As Integer
            Dim HiByt As Integer = SrcStr.ReadByte(), LoByt As Integer = SrcStr.ReadByte()
            If HiByt < 0 OrElse LoByt < 0 Then Throw New EndOfStreamException
            Return (HiByt << 8) Or LoByt
        End Function

        ''' <summary>A signed integer of the given precision in bits (8, 16, 24 or 32), as a number.</summary>
        Public Shared Function ReadFX(ByVal SrcStr As Stream, ByVal BitPrc As Integer) As Double
            Dim BytCnt As Integer = Math.Max(BitPrc \ 8, 1)
            Dim CurVal As Long = 0
            For Idx As Integer = 1 To BytCnt
                Dim CurByt As Integer = SrcStr.ReadByte()
                If CurByt < 0 Then Throw New EndOfStreamException
                CurVal = (CurVal << 8) Or CurByt
            Next
            ' The top bit is the sign (two's complement).
            If (CurVal And (1L << (BytCnt * 8 - 1))) <> 0 Then CurVal -= 1L << (BytCnt * 8)
            Return CurVal
        End Function
    End Class

End Namespace
