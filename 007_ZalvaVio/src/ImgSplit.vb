' Splits a loaded image into a grid of tiles and writes each tile as its own file beside the
' source. WrkBmp holds the untouched original. TmpBmp is a copy shown in PreImg with the split
' lines drawn over it in red. SplLst holds split positions as "H:nnnnn" (row) or "V:nnnnn"
' (column) strings. An image must be opened first; the lines are then generated from the
' row/column counts or adjusted one at a time, and each list change redraws the preview before
' Accept cuts and saves the tiles.
Option Strict On
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Bricscad.Runtime
Imports Bricscad.ApplicationServices
Imports BricscadApp = Bricscad.ApplicationServices.Application
Imports BricscadDb = Teigha.DatabaseServices
Imports BricscadGe = Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.GraphicsSystem
Imports System.Collections.Generic

Imports DotNetSupp
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.IO.Compression

Public Class ImgSplit
    Dim TmpBmp As Bitmap
    Dim WrkBmp As Bitmap
    Dim FilNam As String
    Dim ObjKey As String = "ImgSplMul"

    ''' <summary>
    ''' Turns the split list into inclusive pixel ranges and saves one file per row/column pair. For
    ''' example, height 100 with "H:00050" gives rows 0-50 and 51-99. The entries are consumed in
    ''' list order, so each range starts one pixel after the previous split.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim SplPoint As Integer
        Dim yPos As Integer

        If SplLst.Items.Count > 0 Then
            ' actually do the image break up
            SplPoint = 0
            yPos = 0
            ' horizontal break up list
            Dim HBrkUp As New List(Of String)
            ' Despite the name yPos, these are column (x) ranges, filled from the "V" entries.
            Dim VBrkUp As New List(Of String)

            Dim SplStr() As String
            For Each lItm As Object In SplLst.Items
                SplStr = lItm.ToString.Split(CChar(":"))
                Dim dimVal As Integer = CInt(SplStr(1))
                If SplStr(0) = "H" Then
                    HBrkUp.Add(SplPoint.ToString & "," & dimVal.ToString)
                    SplPoint = dimVal + 1
                Else
                    VBrkUp.Add(yPos.ToString & "," & dimVal.ToString)
                    yPos = dimVal + 1
                End If
            Next

            ' Closes the last range at the far edge, so n splits of one kind always yield n+1
            ' ranges.
            HBrkUp.Add(SplPoint.ToString & "," & (WrkBmp.Height - 1).ToString)
            VBrkUp.Add(yPos.ToString & "," & (WrkBmp.Width - 1).ToString)

            Dim FilDir As String = IO.Path.GetDirectoryName(FilNam)
            Dim FilNamBase As String = IO.Path.GetFileNameWithoutExtension(FilNam)
            Dim FilNamExt As String = IO.Path.GetExtension(FilNam)
            Dim NewNam As String
            Dim WrkRect As Rectangle

            Dim y1Val As Integer
            Dim y2Val As Integer
            Dim x1Val As Integer
            Dim x2Val As Integer

            ' One progress step per tile, matching the single ProgressBump inside the nested
            ' loops.
            ProgressInit(ActEdt, "Processing: ", HBrkUp.Count * VBrkUp.Count)

            For ihb As Int16 = 0 To CShort(HBrkUp.Count - 1)

                Dim hLim() As String = HBrkUp.Item(ihb).Split(CChar(","))
                y1Val = CInt(hLim(0))
                y2Val = CInt(hLim(1))
                For ivb As Int16 = 0 To CShort(VBrkUp.Count - 1)

                    Dim vLim() As String = VBrkUp.Item(ivb).Split(CChar(","))
                    x1Val = CInt(vLim(0))
                    x2Val = CInt(vLim(1))
                    ' The range ends are inclusive, so the width and height add one.
                    WrkRect = New Rectangle(x1Val, y1Val, x2Val - x1Val + 1, y2Val - y1Val + 1)
                    Using WrkImg As Bitmap = WrkBmp.Clone(WrkRect, WrkBmp.PixelFormat)
                        ' Names tiles like "base (R01-C02).ext" with one-based, two-digit row and
                        ' column numbers. The tile is saved in the source's own format.
                        NewNam = IO.Path.Combine(FilDir, FilNamBase & " (R" & Format(ihb + 1, "00") & "-C" & Format(ivb + 1, "00") & ")" & FilNamExt.ToLower)
                        WrkImg.Save(NewNam, WrkBmp.RawFormat)
                    End Using

                    ProgressBump(ActEdt)
                Next ivb
            Next ihb
            ProgressStop(ActEdt)

            Close()
        Else
            MsgBox("Nothing to do!", vbOKOnly Or vbExclamation, Me.Text)
        End If

    End Sub

    Private Sub AppSpl_Click(sender As Object, e As EventArgs) Handles AppSpl.Click
        If WrkBmp Is Nothing Then Exit Sub
        SplLst.Items.Clear()
        ' The step is the image size divided by the chosen count, rounded, with a minimum of 1.
        ' For example, height 1000 with 3 rows gives 333, so the points are 333, 666 and 999.
        Dim Increment As Integer = Math.Max(1, CInt(WrkBmp.Height / CDbl(RowPop.Text)))
        Dim ColStep As Integer = Math.Max(1, CInt(WrkBmp.Width / CDbl(ColPop.Text)))
        Dim SplitPoint As Integer
        For SplitPoint = Increment To WrkBmp.Height Step Increment
            ' Skips points within two pixels of the far edge; 999 is dropped above, leaving two
            ' splits and three rows. The zero padding keeps every entry the same width.
            If SplitPoint < WrkBmp.Height - 2 Then
                SplLst.Items.Add("H:" & Format(SplitPoint, "00000"))
            End If
        Next
        For SplitPoint = ColStep To WrkBmp.Width Step ColStep
            If SplitPoint < WrkBmp.Width - 2 Then
                SplLst.Items.Add("V:" & Format(SplitPoint, "00000"))
            End If
        Next
        DrawLines()
    End Sub

    ''' <summary>
    ''' Repaints the original over the preview copy to erase old lines, then draws every current
    ''' split. The pen is 0.25% of the image width, at least 1 pixel; a width of 2000 gives 5
    ''' pixels.
    ''' </summary>
    Private Sub DrawLines()
        ' draw the points on a backup first
        Dim RedLin As Pen
        Dim DivLoc As Single
        Dim TmpLst() As String

        If TmpBmp IsNot Nothing Then

            RedLin = New Pen(Color.Red, CSng(Math.Max(1, WrkBmp.Width * 0.0025)))

            Using G As Graphics = Graphics.FromImage(TmpBmp)
                G.DrawImage(WrkBmp, 0, 0, WrkBmp.Width, WrkBmp.Height)
                For Each lItm As Object In SplLst.Items
                    TmpLst = lItm.ToString.Split(CChar(":"))
                    If TmpLst(0) = "H" Then
                        DivLoc = CSng(TmpLst(1))
                        G.DrawLine(RedLin, 0, DivLoc, TmpBmp.Width, DivLoc)
                    Else
                        DivLoc = CSng(TmpLst(1))
                        G.DrawLine(RedLin, DivLoc, 0, DivLoc, TmpBmp.Height)
                    End If
                Next

            End Using
            RedLin.Dispose()
        End If

        ' PreImg displays TmpBmp itself, which was changed in place, so it must be refreshed to
        ' show the new lines.
        PreImg.Refresh()

    End Sub

    Private Sub FilOpn_Click(sender As Object, e As EventArgs) Handles FilOpn.Click

        Using FilDlg As OpenFileDialog = New OpenFileDialog
            FilDlg.Filter = GenImage.ImageFilters
            FilDlg.Title = "Select Image File"

            If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilNam = FilDlg.FileName
                If WrkBmp IsNot Nothing Then
                    WrkBmp.Dispose()
                    WrkBmp = Nothing
                End If
                ' Bitmap opened from a file keeps that file open until it is disposed.
                WrkBmp = New Bitmap(FilNam)
                SplLst.Items.Clear()
                If PreImg.Image IsNot Nothing Then
                    ' PreImg.Image is the previous TmpBmp, so this releases the old preview.
                    PreImg.Image.Dispose()
                    PreImg.Image = Nothing
                End If
                ' The preview is a separate copy, so the red lines never reach WrkBmp, which
                ' Accept cuts from.
                TmpBmp = New Bitmap(WrkBmp.Width, WrkBmp.Height)
                Using G As Graphics = Graphics.FromImage(TmpBmp)
                    G.DrawImage(WrkBmp, 0, 0, WrkBmp.Width, WrkBmp.Height)
                End Using
                PreImg.Image = TmpBmp
                PreFrm.Text = " " + IO.Path.GetFileNameWithoutExtension(FilNam) + " (" + WrkBmp.Width.ToString + "x" + WrkBmp.Height.ToString + ")"
            End If
        End Using

    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If TmpBmp IsNot Nothing Then
            TmpBmp.Dispose()
            TmpBmp = Nothing
        End If

        If WrkBmp IsNot Nothing Then
            WrkBmp.Dispose()
            WrkBmp = Nothing
        End If
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) = True Then
            SetDark(Me, AppUseBlu)
        End If
        ' Row and column counts from 1 to 99, defaulting to a 2x2 grid.
        For iCnt As Int16 = 1 To 99
            RowPop.Items.Add(iCnt.ToString)
            ColPop.Items.Add(iCnt.ToString)
        Next
        RowPop.Text = CStr(2)
        ColPop.Text = CStr(2)
    End Sub

    Private Sub ValDel_Click(sender As Object, e As EventArgs) Handles ValDel.Click
        If SplLst.SelectedIndex > -1 Then
            SplLst.Items.RemoveAt(SplLst.SelectedIndex)
            DrawLines()
        End If
    End Sub

    Private Sub ValDec_Click(sender As Object, e As EventArgs) Handles ValDec.Click
        ValChange(-1)

    End Sub

    Private Sub ValInc_Click(sender As Object, e As EventArgs) Handles ValInc.Click
        ValChange(1)
    End Sub

    ''' <summary>
    ''' Moves the selected split by one pixel. The new value must stay strictly between 10 and the
    ''' dimension minus 10; for example, height 500 allows 11 to 489. Otherwise the entry is left
    ''' unchanged.
    ''' </summary>
    Private Sub ValChange(ChgAmt As Int16)
        Dim WrkLin() As String

        If SplLst.SelectedIndex > -1 Then
            WrkLin = SplLst.Text.Split(CChar(":"))
            Dim ChgVal As Integer = CInt(CSng(WrkLin(1))) + ChgAmt
            If WrkLin(0) = "H" Then
                If ChgVal > 10 And ChgVal < WrkBmp.Height - 10 Then
                    SplLst.Items(SplLst.SelectedIndex) = "H:" & Format(ChgVal, "00000")
                End If
            Else
                If ChgVal > 10 And ChgVal < WrkBmp.Width - 10 Then
                    SplLst.Items(SplLst.SelectedIndex) = "V:" & Format(ChgVal, "00000")
                End If
            End If
            DrawLines()
        End If
    End Sub

End Class
