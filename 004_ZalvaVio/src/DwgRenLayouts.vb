' Renames paper space layouts in a batch of drawings to the text of a chosen attribute on a chosen
' block inside each layout. ScnDwg_Click reads every listed drawing into a side database and
' gathers attributed block names with their tag lists into BlkDic. That fills BlkLst, and
' BlkLst_SelectedIndexChanged then fills AttLst. Accept_Click reads the drawings again, renames
' the layouts and saves changed drawings in the chosen format, writing status and sizes into each
' grid row. Options are restored from the registry in MainForm_Load and stored in
' MainForm_FormClosing.
Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application

Imports acBlkTblRec = Autodesk.AutoCAD.DatabaseServices.BlockTableRecord
Imports acDbObj = Autodesk.AutoCAD.DatabaseServices.DBObject

Imports acCom = Autodesk.AutoCAD.Colors
Imports acDbEnt = Autodesk.AutoCAD.DatabaseServices
Imports acGrx = Autodesk.AutoCAD.GraphicsInterface

Imports acGeo = Autodesk.AutoCAD.Geometry

Imports Autodesk.AutoCAD.DatabaseServices

Imports System.IO
Imports System.Drawing.Color
Imports Microsoft.VisualBasic.Constants
Imports DN = DotNetSupp
Imports EF = System.Windows.Forms.FileDialogCustomPlace
Imports WF = System.Windows.Forms

Imports DotNetSupp
Imports DotNetSupp.GenConstants
Imports DotNetSupp.GenDotNet
Imports DotNetSupp.GenEventLog

Imports DotNetSupp.SupFiles
Imports ZalvaVio.SupExtEditor
Imports ZalvaVio.SupExtDocument
Imports ZalvaVio.SupExtDwgProgress

Public Class DwgRenLayouts
    ''' <summary>
    ''' Maps each block name to the tag list from SupExtBlockRec.TagList. Nothing shown clears it,
    ''' so it grows across repeated scans. A name's tags come from the first drawing where it is
    ''' found, and the default key comparison is case-sensitive.
    ''' </summary>
    Private BlkDic As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Help key passed to SupExtEditor.ShowHelp.
    ''' </summary>
    Private ObjKey As String = "DwgRenLyo"
    ''' <summary>
    ''' Stays True until MainForm_Load ends, so setting DwgVer during loading does not show the
    ''' save-format warning.
    ''' </summary>
    Private IsInit As Boolean = True
#Region "Main Form"
    ''' <summary>
    ''' Processes grid rows in order and reuses the same skip checks as ScnDwg_Click. Sizes and
    ''' status are written only for drawings that pass the checks and load. Each layout whose block
    ''' holds the chosen tag gets a new name, and only drawings with at least one rename are
    ''' rewritten.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If Me.DwgLst.PrcLst.Rows.Count > 0 Then
            If IsValid(Me.BlkLst.Text) AndAlso IsValid(Me.AttLst.Text) Then
                For i As Integer = 0 To Me.DwgLst.PrcLst.Rows.Count - 1
                    Dim procStat As String = ""
                    ' Selecting and scrolling to the row shows which drawing is being worked on.
                    Me.DwgLst.PrcLst.Rows(i).Selected = True
                    Me.DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = i

                    Dim dwgFile As String = CStr(Me.DwgLst.PrcLst.Rows(i).Cells(0).Value)

                    ' Only the first failing check sets the status. The order is: file missing,
                    ' then a .dwl lock file beside the drawing, then a drawing version above
                    ' DwgVersMax.
                    If Not File.Exists(dwgFile) Then
                        procStat = "Skipped, Drawing File Missing!"

                    ElseIf File.Exists(Path.ChangeExtension(dwgFile, "dwl")) Then
                        procStat = "Skipped, Drawing Lock Found!"

                    ElseIf DwgVersInt(dwgFile) > DwgVersMax() Then
                        procStat = "Skipped, Drawing Version Higher!"

                    End If

                    ' Taken before any change, and 0 for a missing file. updSiz starts equal, so
                    ' an unchanged drawing shows the same size in both columns.
                    Dim dwgSiz As Long = If(File.Exists(dwgFile), FileSystem.FileLen(dwgFile), 0) _
                            : Dim updSiz As Long = dwgSiz

                    If procStat.Length = 0 Then
                        Dim bolUpd As Boolean = False

                        ' A side database: no default drawing contents, no open document, and the
                        ' drawing is not shown in the editor.
                        Dim acCurDat As Database = New Database(False, True)

                        Try
                        ' Captured before saving so PreDat can put the original timestamp back
                        ' afterwards.
                        Dim datFil As DateTime = Directory.GetLastWriteTime(dwgFile)

                        ' Appended to with each rename result, beside the drawing and with the
                        ' same base name.
                        Dim logFile As String _
                            = Path.ChangeExtension(dwgFile, ".log")

                        acCurDat.ReadDwgFile(dwgFile,
                                             FileShare.ReadWrite,
                                             False, Nothing)
                        Using acTrx As Transaction =
                            acCurDat.TransactionManager.StartTransaction

                            Dim acBlkTbl As BlockTable =
                                acTrx.GetObject(acCurDat.BlockTableId,
                                                OpenMode.ForRead)

                            For Each acObjId As ObjectId In acBlkTbl

                                Dim acBlkTblRec As BlockTableRecord =
                                    acTrx.GetObject(acObjId,
                                                    OpenMode.ForRead)

                                If acBlkTblRec.IsLayout Then

                                    Dim acLyoOut As Layout =
                                        acBlkTblRec.LayoutId.
                                        GetObject(OpenMode.ForRead)

                                    Dim oldNam As String =
                                        acLyoOut.LayoutName

                                    ' Model space is skipped whatever its case; every other layout
                                    ' is searched.
                                    If Not oldNam.ToUpper.Equals("MODEL") Then

                                        Dim oldDsc As String = ""

                                        ' Searches the layout's entities for the first reference
                                        ' to the chosen block whose chosen tag has text. For
                                        ' example, block TITLE with tag DESC holding "Sheet A" on
                                        ' layout "Layout1" gives the new name "Sheet A". Block
                                        ' name and tag are compared case-insensitively.
                                        For Each acEntId As ObjectId In acBlkTblRec

                                            Dim acEnt As Entity =
                                                CType(acTrx.GetObject(acEntId, OpenMode.ForRead), Entity)

                                            If TypeOf acEnt Is BlockReference Then

                                                Dim acBlkRef As BlockReference = CType(acEnt, BlockReference)

                                                If acBlkRef.Name.ToUpper = Me.BlkLst.Text.ToUpper AndAlso
                                                    acBlkRef.AttributeCollection.Count > 0 Then

                                                    Dim acAttCol As Autodesk.AutoCAD.DatabaseServices.AttributeCollection

                                                    acAttCol = acBlkRef.AttributeCollection

                                                    For Each acAttId As ObjectId In acAttCol

                                                        Dim acAttRef As AttributeReference

                                                        acAttRef = acAttId.GetObject(OpenMode.ForWrite)

                                                        If acAttRef.Tag.ToUpper = Me.AttLst.Text.ToUpper Then

                                                            oldDsc = acAttRef.TextString

                                                            Exit For

                                                        End If

                                                    Next

                                                End If

                                            End If

                                            ' Stops the entity scan as soon as a value has been
                                            ' found, so later matching blocks on the same layout
                                            ' are ignored.
                                            If IsValid(oldDsc) Then Exit For

                                        Next

                                        If IsValid(oldDsc) Then

                                            ' A failed rename is caught for that layout alone, so
                                            ' the other layouts still get processed. bolUpd is
                                            ' left unchanged and the failure is logged when CreLog
                                            ' is checked.
                                            Try
                                                ' The layout was opened for read; renaming needs
                                                ' write access.
                                                acLyoOut.UpgradeOpen()

                                                acLyoOut.LayoutName = oldDsc

                                                If Me.CreLog.Checked = True Then
                                                    My.Computer.FileSystem.WriteAllText _
                                                    (logFile, String _
                                                    .Format("[{0}] Layout {1} renamed to {2}." & vbCrLf,
                                                             Now.ToString,
                                                             oldNam,
                                                             oldDsc),
                                                    True)

                                                End If

                                                ' Marks the drawing for saving once any layout has
                                                ' been renamed.
                                                bolUpd = True

                                            Catch ex As Exception

                                                If Me.CreLog.Checked = True Then
                                                    My.Computer.FileSystem.WriteAllText _
                                                    (logFile, String _
                                                    .Format("[{0}] Unable to rename Layout {1} to {2}." & vbCrLf,
                                                             Now.ToString,
                                                             oldNam,
                                                             oldDsc),
                                                    True)

                                                End If

                                            End Try

                                        End If

                                    End If

                                End If

                            Next

                            ' Drawings with no rename are never rewritten and report "Read".
                            If bolUpd Then

                                If Me.DwgBak.Checked Then

                                    ' The backup goes beside the drawing with a .bak extension.
                                    ' The old backup is deleted first because File.Copy without
                                    ' overwrite throws if the target exists, while File.Delete on
                                    ' a missing file does not.
                                    Dim bakPath As String = Path.GetDirectoryName(dwgFile) & "\" &
                                                            Path.GetFileNameWithoutExtension(dwgFile) & ".bak"

                                    File.Delete(bakPath)

                                    File.Copy(dwgFile,
                                              bakPath)

                                End If

                                ' Keeps the stored preview image when saving; the DwgVer warning
                                ' says it is lost for non-current formats.
                                acCurDat.RetainOriginalThumbnailBitmap = True

                                ' Saving to a separate .tmp file first means the original is
                                ' deleted and replaced only after SaveAs has returned.
                                Dim gydFile As String = Path.GetDirectoryName(dwgFile) & "\" &
                                                        Path.GetFileNameWithoutExtension(dwgFile) & ".tmp"
                                ' Maps the Save As text to a file format. Any text not listed
                                ' here, "Current" included, saves in the current format.
                                Select Case Me.DwgVer.Text
                                    Case "2000"
                                        acCurDat.SaveAs(gydFile,
                                                        DwgVersion.AC1015)

                                    Case "2004"
                                        acCurDat.SaveAs(gydFile,
                                                        DwgVersion.AC1800)

                                    Case "2007"
                                        acCurDat.SaveAs(gydFile,
                                                        DwgVersion.AC1021)

                                    Case "2010"
                                        acCurDat.SaveAs(gydFile,
                                                        DwgVersion.AC1024)

                                    Case "2013"
                                        acCurDat.SaveAs(gydFile,
                                                        DwgVersion.AC1027)

                                    Case "2018"
                                        acCurDat.SaveAs(gydFile,
                                                        DwgVersion.AC1032)

                                    Case Else
                                        acCurDat.SaveAs(gydFile,
                                                        DwgVersion.Current)

                                End Select

                                File.Delete(dwgFile)

                                File.Move(gydFile,
                                          dwgFile)

                                ' Gives the rewritten file the write time read before processing,
                                ' so it keeps its original date.
                                If Me.PreDat.Checked Then
                                    System.IO.Directory.SetLastWriteTime(dwgFile,
                                                                          datFil)
                                End If

                                procStat = "Processed, Drawing File Updated!"
                                ' Measured from the replaced file so the grid shows the size
                                ' before and after.
                                updSiz = FileLen(dwgFile)

                            Else

                                procStat = "Processed, Drawing File Read!"

                            End If

                            ' Sizes are shown as whole kilobytes; for example 153600 bytes / 1024
                            ' = 150 gives "150KB".
                            Me.DwgLst.PrcLst.Rows(i).Cells(1).Value =
                                Format((dwgSiz / 1024), "0") & "KB"
                            Me.DwgLst.PrcLst.Rows(i).Cells(2).Value =
                                Format((updSiz / 1024), "0") & "KB"
                            Me.DwgLst.PrcLst.Rows(i).Cells(3).Value = procStat

                            acTrx.Commit()

                        End Using

                        Catch readEx As Exception
                            ' Any failure while reading, renaming or saving ends up here. Only the
                            ' status cell is written, and later rows still run.
                            procStat = "Skipped, Drawing Not Processed!"
                            Me.DwgLst.PrcLst.Rows(i).Cells(3).Value = procStat
                        Finally
                        ' Disposes the side database for every drawing that got past the checks,
                        ' whether it succeeded or failed.
                        acCurDat.Dispose()
                        End Try

                    End If

                Next

                ' The form closes after the last row, whatever each row's result.
                Me.Close()

            Else
                MsgBox("Block and/or Attribute Fields Blank",
                           MsgBoxStyle.Exclamation, Me.Text)

            End If

        Else
            MsgBox("No Files Selected To Process",
                   MsgBoxStyle.Exclamation, Me.Text)

        End If

    End Sub

    ''' <summary>
    ''' Reloads the tags of the selected block from BlkDic and selects the first, so AttLst always
    ''' matches BlkLst.
    ''' </summary>
    Private Sub BlkLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkLst.SelectedIndexChanged

        Me.AttLst.Items.Clear()

        Me.AttLst.Items.AddRange(Me.BlkDic(Me.BlkLst.Text).ToArray)

        Me.AttLst.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Closing runs MainForm_FormClosing, so cancelling still stores the current options.
    ''' </summary>
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Warns only after loading has finished and only for formats other than "Current", which is
    ''' the one that keeps the preview.
    ''' </summary>
    Private Sub DwgVer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DwgVer.SelectedIndexChanged

        If Me.IsInit = False AndAlso Me.DwgVer.Text <> "Current" Then

            Dim promptText As String = ""

            promptText += "Important Consideration" & Chr(13)
            promptText += Chr(13)
            promptText += "If the designated save format is not set to" & Chr(13)
            promptText += "'Current', the drawing thumbnail preview" & Chr(13)
            promptText += "will be lost in the process of saving!" & Chr(13)

            MsgBox(promptText, MsgBoxStyle.Information, "ZalvaVio Message")

        End If

    End Sub

    ''' <summary>
    ''' Stores the options under ZalvaVio\AppGenSet. The save format is kept as display text so Load
    ''' can set it back directly.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        RegPutValue("ZalvaVio", "AppGenSet", "DwgBak", Me.DwgBak.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "PreDat", Me.PreDat.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "CreLog", Me.CreLog.Checked)

        RegPutValue("ZalvaVio", "AppGenSet", "SavVer", Me.DwgVer.Text)

    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Needs KeyPreview, set in Load, so Escape reaches the form even while a child control has
        ' focus.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Matches the form to a dark editor theme.
        If DarkTheme(ActEdt()) Then SetDark(Me, AppUseBlu)

        Me.DwgBak.Checked = CBool(RegGetValue("ZalvaVio", "AppGenSet", "DwgBak", True))
        Me.PreDat.Checked = CBool(RegGetValue("ZalvaVio", "AppGenSet", "PreDat", False))
        Me.CreLog.Checked = CBool(RegGetValue("ZalvaVio", "AppGenSet", "CreLog", False))

        ' "Current" is listed first; Accept_Click saves any text outside its listed cases in the
        ' current format.
        Me.DwgVer.Items.Add("Current")

        Me.DwgVer.Items.AddRange(SaveFormats(ActEdt()).ToArray)

        ' If this raises DwgVer_SelectedIndexChanged, IsInit is still True, so no warning appears.
        Me.DwgVer.Text = CStr(RegGetValue("ZalvaVio", "AppGenSet", "SavVer", "Current"))

        Me.KeyPreview = True
        ' From here on, choosing a non-current format shows the preview warning.
        Me.IsInit = False

    End Sub

    ''' <summary>
    ''' Reads each listed drawing and collects names of attributed blocks into BlkDic, then shows
    ''' them in BlkLst. Rows use the same skip checks as Accept_Click, and no drawing is changed or
    ''' saved.
    ''' </summary>
    Private Sub ScnDwg_Click(sender As Object, e As EventArgs) Handles ScnDwg.Click

        If Me.DwgLst.PrcLst.Rows.Count > 0 Then
            For i As Integer = 0 To Me.DwgLst.PrcLst.Rows.Count - 1
                Dim procStat As String = ""

                Me.DwgLst.PrcLst.Rows(i).Selected = True
                Me.DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = i

                Dim dwgFile As String = CStr(Me.DwgLst.PrcLst.Rows(i).Cells(0).Value)

                If Not File.Exists(dwgFile) Then
                    procStat = "Skipped, Drawing File Missing!"

                ElseIf File.Exists(Path.ChangeExtension(dwgFile, "dwl")) Then
                    procStat = "Skipped, Drawing Lock Found!"

                ElseIf DwgVersInt(dwgFile) > DwgVersMax() Then
                    procStat = "Skipped, Drawing Version Higher!"

                End If

                Dim dwgSiz As Long = If(File.Exists(dwgFile), FileSystem.FileLen(dwgFile), 0) _
                        : Dim updSiz As Long = dwgSiz

                If procStat.Length = 0 Then
                    ' A side database without an open document, disposed in Finally for each
                    ' drawing.
                    Dim acCurDat As Database = New Database(False, True)

                    Try
                    acCurDat.ReadDwgFile(dwgFile, FileShare.ReadWrite, False, Nothing)

                    Using acTrx As Transaction =
                            acCurDat.TransactionManager.StartTransaction
                        Using acBlkTbl As BlockTable =
                                acCurDat.BlockTableId.GetObject(OpenMode.ForRead)

                            For Each acObjId As ObjectId In acBlkTbl

                                Dim acBlkTblRec As BlockTableRecord

                                acBlkTblRec = acObjId.GetObject(OpenMode.ForWrite)

                                ' Blocks that depend on external references are left out.
                                If Not acBlkTblRec.IsDependent = True Then

                                    If acBlkTblRec.HasAttributeDefinitions Then

                                        Dim blkRefIds As ObjectIdCollection

                                        ' Only blocks actually inserted somewhere are listed;
                                        ' blocks that are defined but never placed are skipped.
                                        blkRefIds = acBlkTblRec.GetBlockReferenceIds(True, False)

                                        If blkRefIds.Count > 0 Then

                                            ' If another drawing has the same block name, its tags
                                            ' are ignored.
                                            If Not Me.BlkDic.ContainsKey(acBlkTblRec.Name) Then

                                                Me.BlkDic.Add(acBlkTblRec.Name,
                                                              SupExtBlockRec.TagList(acBlkTblRec))

                                            End If

                                        End If

                                    End If

                                End If

                            Next

                        End Using

                    End Using

                    Catch readEx As Exception
                        procStat = "Skipped, Drawing Read Failed!"
                    Finally
                    acCurDat.Dispose()
                    End Try

                End If

                ' Only failures are written to the status column; rows that read successfully keep
                ' their current text.
                If IsValid(procStat) Then

                    Me.DwgLst.PrcLst.Rows(i).Cells(3).Value = procStat

                End If

                ' Lets the form repaint and respond between drawings during a long scan.
                DoEvents()

            Next

            ' BlkLst is rebuilt from every name collected so far. Setting SelectedIndex to 0 fills
            ' AttLst through BlkLst_SelectedIndexChanged.
            If Me.BlkDic.Count > 0 Then

                Me.BlkLst.Items.Clear()

                For Each kvp In Me.BlkDic

                    Me.BlkLst.Items.Add(kvp.Key)

                Next

                Me.BlkLst.SelectedIndex = 0

            End If

            'Resize Columns To Fit
            Me.DwgLst.PrcLst.AutoResizeColumns()
            ' Clears the current cell so no row stays highlighted after the scan.
            Me.DwgLst.PrcLst.CurrentCell = Nothing

        Else
            MsgBox("No Files Selected!",
                   MsgBoxStyle.Exclamation, Me.Text)

        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        ' Opens help for this form using ObjKey.
        SupExtEditor.ShowHelp(ActEdt(), ObjKey)

    End Sub

#End Region


End Class
