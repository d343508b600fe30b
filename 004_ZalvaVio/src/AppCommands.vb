' Registers the add-in's AutoCAD command names and AutoLISP functions, and routes each one to the
' code that does the work. Almost every command first calls SysLicValidate(0) and returns without
' a message when it reports False. After that check it does one of three things: calls a shared
' method on a *CmdUtils-style class, opens a modal form through Application.ShowModalDialog, or
' shows a PaletteSet that is built on first use and kept in a private shared field. Several forms
' get their mode or input from shared state set just before they open: FrmOpt for DwgProcess,
' DwgSaveClose, PdfManager and AppSettings; AppOidLst for BlkDataExport; and AppSupport.OpnCol,
' which is cleared before DwgOpen, DwgSearch or XrefOpen runs and read back afterwards as the list
' of drawings to open. TPCUI rebuilds the ribbon icons: it unpacks the .cuix, recolours its PNGs
' with a GDI+ colour matrix, repacks the file and reloads the menu group.
Imports System.ComponentModel
Imports System.Windows.Forms.Control
Imports DotNetSupp
Imports System.IO
Imports System.Media
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Drawing.Imaging
Imports System.IO.Compression
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Holds only shared state and command entry points. AutoCAD finds the methods through their
''' CommandMethod and LispFunction attributes, so the attribute string is what users type or call,
''' while the method name itself can differ, as several do.
''' </summary>
Public Class AppCommands

#Region "Test"

  <CommandMethod("TESTTP")> Public Shared Sub TESTTP()
  End Sub

  ''' <summary>
  ''' Calls SupExtEditor.DrawClear on the active editor. Like the rest of the Test region, it runs
  ''' without the SysLicValidate gate.
  ''' </summary>
  <CommandMethod("TPCLEAR")> Public Shared Sub TPCLEAR()
    SupExtEditor.DrawClear(SupExtEditor.ActEdt)
  End Sub

  ''' <summary>
  ''' Recolours the ribbon icons and reloads the menu group, and the order of steps matters. The
  ''' keyword prompt comes first, so Cancel leaves the loaded group alone. The group is then
  ''' unloaded, the .cuix is unpacked, its PNGs are recoloured and repacked, and the file is loaded
  ''' again at the end. Any status other than Cancel reaches both the unload and the reload, even
  ''' when no colour is applied.
  ''' </summary>
  <CommandMethod("TPCUI")> Public Shared Sub TPCuiLod()
    Dim TheIcoSel As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions("DS> Icon Color:")
    ' The capital letter in each keyword is the letter AutoCAD accepts as its shortcut, so bLue
    ' answers to L and greeN to N. StringResult returns the keyword with this mixed-case spelling,
    ' which is why the Select Case below compares upper-cased text.
    TheIcoSel.Keywords.Add("Black")
    TheIcoSel.Keywords.Add("bLue")
    TheIcoSel.Keywords.Add("Cyan")
    TheIcoSel.Keywords.Add("Gray")
    TheIcoSel.Keywords.Add("greeN")
    TheIcoSel.Keywords.Add("Red")
    TheIcoSel.Keywords.Add("Skip")
    TheIcoSel.Keywords.Add("White")
    TheIcoSel.Keywords.Add("Yellow")
    ' Skip is the answer taken when the user just presses Enter. The group is still unloaded and
    ' reloaded, but no file on disk is rewritten.
    TheIcoSel.Keywords.Default = "Skip"

    Dim TheIcoRes As Autodesk.AutoCAD.EditorInput.PromptResult = SupExtEditor.ActEdt.GetKeywords(TheIcoSel)
    ' Cancel is the only status that returns before the menu group is unloaded, so cancelling
    ' leaves the current ribbon exactly as it was.
    If TheIcoRes.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.Cancel Then Exit Sub

    ' The .cuix and IconSource.zip are both looked for in the add-in assembly's folder. The menu
    ' group is matched against the assembly's ProductName, so that name, the group name and the
    ' .cuix base name must agree for the unload to find its group.
    Dim TheDir As String = My.Application.Info.DirectoryPath & "\"
    Dim TheFil As String = My.Application.Info.ProductName
    ' Declared as Object so the COM menu-group objects can be reached late-bound through Name,
    ' Unload, Menus and InsertInMenuBar.
    Dim TheApp As Object = Nothing, TheMnu As Object

    ' Matches the group name without regard to case and keeps only the first match. When no group
    ' matches, TheApp stays Nothing, nothing is unloaded, and the Load call at the end still runs.
    For Each TheObj In Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication.MenuGroups
      If TheObj.Name.ToUpper = TheFil.ToUpper Then
        TheApp = TheObj
        Exit For
      End If
    Next
    ' The group is unloaded before its .cuix file is unpacked and overwritten. It is loaded again
    ' from the rewritten file at the end of the command.
    If TheApp IsNot Nothing Then TheApp.Unload()

    ' Only an OK result with a colour other than Skip rewrites the .cuix. Every other non-cancel
    ' result skips straight to the reload.
    If TheIcoRes.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
      If TheIcoRes.StringResult <> "Skip" Then

        ' The start time is captured here so the closing message can report the elapsed seconds.
        ' The echo and DoEvents run before the slow unzip and recolour steps begin.
        Dim TheTim As DateTime = Now
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Updating Ribbon Icons ... ", False)
        DotNetSupp.GenSystem.DoEvents()

        Dim TheIcoZip As String = TheDir & "IconSource.zip"
        Dim TheCuiFil As String = TheDir & TheFil & ".cuix"
        ' The working folder sits under the user temp path and is named by
        ' GenDateTime.DateTimeKey, so each run gets its own folder. It is deleted recursively once
        ' the .cuix has been repacked.
        Dim ThePngBrd As String = System.IO.Path.GetTempPath & GenDateTime.DateTimeKey(Nothing)
        Directory.CreateDirectory(ThePngBrd)

        ' Both archives are expanded into the same folder. The later PNG pass therefore sees
        ' images from both, and the repacked .cuix contains everything IconSource.zip added.
        DotNetSupp.GenCompression.DecompressZip(TheCuiFil, ThePngBrd)
        DotNetSupp.GenCompression.DecompressZip(TheIcoZip, ThePngBrd)

        ' GDI+ multiplies each pixel, taken as the row vector (R, G, B, A, 1) with channels scaled
        ' 0..1, by this 5x5 matrix and clamps the result. The last row is a constant added to
        ' every pixel. Every case keeps element [3][3] at 1 and adds nothing to alpha, so
        ' transparency is kept and only the colour changes. Black has no case, so MtxFlt stays
        ' Nothing and the PNGs are repacked unchanged.
        Dim MtxFlt As System.Drawing.Imaging.ColorMatrix = Nothing
        Select Case TheIcoRes.StringResult.ToUpper
          Case "BLUE"
            ' Red and green inputs are dropped. The output is R = 0, G = 0.5 and B = 0.5·b + 1.5,
            ' which is always at least 1.5 and clamps to 1, so every visible pixel becomes (0,
            ' 0.5, 1) whatever its original colour.
            MtxFlt = New ColorMatrix(New Single()() _
                      {New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0.5, 0, 0},
                       New Single() {0, 0, 0, 1, 0},
                       New Single() {0, 0.5, 1.5, 0, 1}
                      })
          Case "CYAN"
            ' Only blue input survives, plus a constant of 1 on green and blue. The output is R =
            ' 0, G = 1 and B = b + 1, which clamps to 1, so every pixel becomes (0, 1, 1).
            MtxFlt = New ColorMatrix(New Single()() _
                      {New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 1, 0, 0},
                       New Single() {0, 0, 0, 1, 0},
                       New Single() {0, 1, 1, 0, 1}
                      })
          Case "GRAY"
            ' Every colour input is zeroed and 0.5 is added to each channel, so every pixel
            ' becomes (0.5, 0.5, 0.5). Shape comes only from the alpha channel.
            MtxFlt = New ColorMatrix(New Single()() _
                      {New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 1, 0},
                       New Single() {0.5, 0.5, 0.5, 0, 1}
                      })
          Case "GREEN"
            ' Every colour input is zeroed and 1 is added to green, so every pixel becomes (0, 1,
            ' 0) with its alpha kept.
            MtxFlt = New ColorMatrix(New Single()() _
                      {New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 0, 0, 1, 0},
                       New Single() {0, 1, 0, 0, 1}
                      })
          Case "RED"
            ' This is the identity matrix plus 1 on red. R = r + 1 clamps to 1 while G and B are
            ' kept, so black (0, 0, 0) becomes (1, 0, 0) and white stays white.
            MtxFlt = New ColorMatrix(New Single()() _
                      {New Single() {1, 0, 0, 0, 0},
                       New Single() {0, 1, 0, 0, 0},
                       New Single() {0, 0, 1, 0, 0},
                       New Single() {0, 0, 0, 1, 0},
                       New Single() {1, 0, 0, 0, 1}
                      })
          Case "WHITE"
            ' Each channel becomes 1 − c through the −1 diagonal and the +1 constant. Black (0, 0,
            ' 0) turns into (1, 1, 1), while a mid gray of 0.5 stays 0.5.
            MtxFlt = New ColorMatrix(New Single()() _
                      {New Single() {-1, 0, 0, 0, 0},
                       New Single() {0, -1, 0, 0, 0},
                       New Single() {0, 0, -1, 0, 0},
                       New Single() {0, 0, 0, 1, 0},
                       New Single() {1, 1, 1, 0, 1}
                      })
          Case "YELLOW"
            ' The output is R = 1, G = g + 1 clamped to 1, and B = b + 0.5. Black becomes (1, 1,
            ' 0.5) and white stays (1, 1, 1).
            MtxFlt = New ColorMatrix(New Single()() _
                      {New Single() {0, 0, 0, 0, 0},
                       New Single() {0, 1, 0, 0, 0},
                       New Single() {0, 0, 1, 0, 0},
                       New Single() {0, 0, 0, 1, 0},
                       New Single() {1, 1, 0.5, 0, 1}
                      })
        End Select

        If MtxFlt IsNot Nothing Then
          ' GetFiles with only a pattern searches the top folder alone. PNGs inside subfolders of
          ' the expanded package are not recoloured.
          Dim PngFls As String() = System.IO.Directory.GetFiles(ThePngBrd, "*.png")
          For Each PngFil In PngFls
            ' FromFile keeps the PNG file open until the image is disposed. The source must
            ' therefore be disposed before Save writes the result back to the same path.
            Dim TheSrcBmp As System.Drawing.Bitmap = System.Drawing.Image.FromFile(PngFil)
            ' The blank target has the source's size, and DrawImage maps the whole source
            ' rectangle onto it pixel for pixel, so each icon keeps its dimensions. A new Bitmap
            ' of this form uses 32-bit ARGB, so transparent areas survive.
            Dim TheDstBmp As New System.Drawing.Bitmap(TheSrcBmp.Width, TheSrcBmp.Height)
            ' TheOldBmp keeps a reference to the bitmap the Graphics draws into. TheDstBmp is
            ' replaced by its clone below, and the original still has to be disposed.
            Dim TheOldBmp As System.Drawing.Bitmap = TheDstBmp
            Using TheGfx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(TheDstBmp)
              Dim imgAttrs As New System.Drawing.Imaging.ImageAttributes()
              imgAttrs.SetColorMatrix(MtxFlt)
              TheGfx.DrawImage(TheSrcBmp, New System.Drawing.Rectangle(0, 0, TheSrcBmp.Width, TheSrcBmp.Height),
                               0, 0, TheSrcBmp.Width, TheSrcBmp.Height, GraphicsUnit.Pixel, imgAttrs)
              ' The drawn bitmap is copied while the Graphics is still open, and the copy, not the
              ' Graphics-bound original, is what gets saved. Clone returns Object, so this
              ' assignment relies on implicit conversion to Bitmap.
              TheDstBmp = TheDstBmp.Clone()
              imgAttrs.Dispose()
            End Using
            ' The original target and the source are released first, which frees the lock on
            ' PngFil. Only then does the clone overwrite the file, after which it is disposed.
            TheOldBmp.Dispose()
            TheSrcBmp.Dispose()
            TheDstBmp.Save(PngFil)
            TheDstBmp.Dispose()
          Next
        End If

        ' Zips the whole working folder, including anything that came from IconSource.zip, back
        ' over the .cuix path. The folder is deleted only after this.
        DotNetSupp.GenCompression.CompressZip(ThePngBrd, TheCuiFil)
        Directory.Delete(ThePngBrd, True)

        ' Prints the elapsed time with four decimals, e.g. 2.5 seconds is shown as 2.5000 Seconds.
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Updating Ribbon Icons ... " &
                                Now.Subtract(TheTim).TotalSeconds.ToString("0.0000 Seconds"), True)
        DotNetSupp.GenSystem.DoEvents()
      End If
    End If

    ' Runs for every non-cancel outcome, so Skip simply reloads the existing .cuix. Each popup
    ' menu of the returned group is then inserted into the menu bar at index 99.
    TheApp = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication.MenuGroups.Load(TheDir & TheFil & ".cuix")
    For Each TheMnu In TheApp.Menus
      TheMnu.InsertInMenuBar(99)
    Next
  End Sub
#End Region

#Region "_APPS"
  '--------------Application/Support------------------
  <CommandMethod("SupShoHlp")> Public Shared Sub SupShoHlp()
    ' Passes "@index.htm" to ShowHelp unchanged, extension included. dstp_showhelp removes ".htm"
    ' from its argument before making the same call.
    SupExtEditor.ShowHelp(SupExtEditor.ActEdt, "@index.htm")
  End Sub
  <CommandMethod("SupMaiPac")> Public Shared Sub SupMaiPac()
    ' Hands a mailto URI to the shell, which opens the default mail handler on a new message.
    ' There is no license check.
    System.Diagnostics.Process.Start("mailto:support@vendor.example")
  End Sub
  <CommandMethod("AboutZalvaVio")> Public Shared Sub AboutZalvaVio()
    ' Shows the AppAbout form modally and does not check SysLicValidate.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AppAbout())
  End Sub

  ''' <summary>
  ''' Ignores its arguments and always returns T. LISP code can call it to learn whether the
  ''' add-in's functions are registered in the current session.
  ''' </summary>
  <LispFunction("dstp_loaded")>
  Public Shared Function dstp_loaded(ByVal ArgBuf As ResultBuffer) As ResultBuffer
    Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
  End Function

  ''' <summary>
  ''' Expects at least one argument and uses only the first, converted with ToString, so numbers and
  ''' symbols print in their .NET text form. The leading CrLf puts the text on a new command-line
  ''' line. Returns T.
  ''' </summary>
  <LispFunction("dstp_echoline")>
  Public Shared Function dstp_echoline(ByVal ArgBuf As ResultBuffer) As ResultBuffer
    Dim TheArr() As TypedValue = ArgBuf.AsArray, TheVal As TypedValue, TheStr As String
    TheVal = TheArr(0)
    TheStr = TheVal.Value.ToString
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbCrLf & TheStr, True)
    Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
  End Function

  ''' <summary>
  ''' Exposes the license check to LISP, returning T when SysLicValidate(0) is True and nil
  ''' otherwise. LISP routines can then apply the same gate the commands in this class use.
  ''' </summary>
  <LispFunction("dstp_isvalid")>
  Public Shared Function dstp_isvalid(ByVal ArgBuf As ResultBuffer) As ResultBuffer
    If SysLicValidate(0) = True Then
      Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
    Else
      Return New ResultBuffer(New TypedValue(LispDataType.Nil, False))
    End If
  End Function

  ''' <summary>
  ''' Multi-select file picker for LISP, called as (title ext) or (title dir ext). Returns the path
  ''' of a new temp file whose first line is the number of files chosen, followed by one full path
  ''' per line; picking two drawings writes 2 and then both paths. Cancel returns an empty string
  ''' rather than nil.
  ''' </summary>
  <LispFunction("dstp_getfilem")>
  Public Shared Function dstp_getfilem(ArgBuf As ResultBuffer) As String
    Dim TheArr() As TypedValue = ArgBuf.AsArray,
        TheDes As TypedValue = TheArr(0) : Dim TheStrDes As String = TheDes.Value.ToString,
        TheDir As String = "", TheFil As String = "",
        TheResBuf As New ResultBuffer,
        TheDlg As New OpenFileDialog, TheDsg As DialogResult,
        TheArg As TypedValue

    ' With two arguments the second is the extension. With three, the middle one is the starting
    ' folder, and passing nil there (Value is Nothing) leaves it empty. Any other argument count
    ' leaves both the folder and the extension empty.
    If TheArr.Length = 2 Then
      TheArg = TheArr(1) : TheFil = TheArg.Value.ToString
    ElseIf TheArr.Length = 3 Then
      Dim TheOpt As TypedValue = TheArr(1)
      TheArg = TheArr(2)
      If TheOpt.Value IsNot Nothing Then TheDir = TheOpt.Value.ToString
      TheFil = TheArg.Value.ToString
    End If

    TheDlg.Title = TheStrDes
    If GenStrings.IsValid(TheDir) Then TheDlg.InitialDirectory = TheDir
    ' Shows a single extension: "dwg" gives "*.dwg|*.dwg". With no extension argument the filter
    ' becomes "*.|*.".
    TheDlg.Filter = "*." & TheFil & "|*." & TheFil
    TheDlg.Multiselect = True
    TheDsg = TheDlg.ShowDialog
    If TheDsg = DialogResult.OK Then
      ' GetTempFileName creates a unique empty file, which this function fills and returns but
      ' never deletes. The text is written in the system's default ANSI code page.
      Dim TheTmpFil As String = System.IO.Path.GetTempFileName
      Using TheStm As New StreamWriter(TheTmpFil, False, System.Text.Encoding.Default)
        TheStm.WriteLine(TheDlg.FileNames.Length)
        ' TheFil is reused as the loop variable. The extension it held is no longer needed once
        ' the filter has been set.
        For Each TheFil In TheDlg.FileNames
          TheStm.WriteLine(TheFil)
        Next
        TheStm.Close()
      End Using
      Return TheTmpFil
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' Folder picker for LISP, called as (description [startdir]). Returns the chosen path, or an
  ''' empty string on Cancel.
  ''' </summary>
  <LispFunction("dstp_getfolder")>
  Public Shared Function dstp_getfolder(ByVal ArgBuf As ResultBuffer) As String
    Dim TheRes As String : TheRes = ""
    Dim TheArr() As TypedValue, TheDes As TypedValue, TheStrDes As String
    Dim TheDir As String
    Dim TheArg As TypedValue

    TheArr = ArgBuf.AsArray
    TheDes = TheArr(0) : TheStrDes = TheDes.Value.ToString
    TheDir = ""
    If TheArr.Length = 2 Then
      ' The start folder is read only when exactly two arguments are given. A third argument is
      ' ignored.
      TheArg = TheArr(1) : TheDir = TheArg.Value.ToString
    End If

    Dim TheDlg As New FolderBrowserDialog
    ' With the New Folder button hidden, the user can pick only a folder that already exists.
    TheDlg.ShowNewFolderButton = False
    TheDlg.Description = TheDes.Value.ToString
    ' The start folder is applied only when GenStrings.IsValid accepts it. Otherwise the dialog
    ' opens at its default root.
    If GenStrings.IsValid(TheDir) Then TheDlg.SelectedPath = TheDir

    Dim TheDsg As DialogResult = TheDlg.ShowDialog
    If TheDsg = DialogResult.OK Then
      TheRes = TheDlg.SelectedPath
    End If
    Return TheRes
  End Function

  ''' <summary>
  ''' Ignores ArgBuf and returns each installed font family name as a separate text item, so LISP
  ''' receives a flat list of strings.
  ''' </summary>
  <LispFunction("dstp_getfonts")>
  Public Shared Function dstp_getfonts(ByVal ArgBuf As ResultBuffer) As ResultBuffer
    Dim TheRes As New ResultBuffer
    For Each TheFnt As System.Drawing.FontFamily In System.Drawing.FontFamily.Families
      TheRes.Add(New TypedValue(LispDataType.Text, TheFnt.Name))
    Next
    Return TheRes
  End Function

  <LispFunction("dstp_showhelp")>
  Public Shared Function dstp_showhelp(ByVal ArgBuf As ResultBuffer) As ResultBuffer
    Dim TheArr() As TypedValue = ArgBuf.AsArray,
        TheDes As TypedValue = TheArr(0), TheHlp As String = TheDes.Value.ToString
    ' Replace removes every ".htm" in the argument, so "layers.htm" becomes "layers" before
    ' ShowHelp. A name without the extension passes through unchanged.
    TheHlp = TheHlp.Replace(".htm", "")
    SupExtEditor.ShowHelp(SupExtEditor.ActEdt, TheHlp)
    Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
  End Function

  <LispFunction("dstp_textedit")>
  Public Shared Function dstp_textedit(ByVal ArgBuf As ResultBuffer) As String
    ' Puts the first argument into the GenTextEdit box, shows the dialog modally, and returns
    ' whatever the box holds when it closes. No DialogResult is checked, so Cancel also returns
    ' the box's text.
    Dim TheArr() As TypedValue = ArgBuf.AsArray,
        TheDes As TypedValue = TheArr(0), TheDia As New GenTextEdit
    TheDia.TxtBox.Text = TheDes.Value.ToString
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(TheDia)
    Return TheDia.TxtBox.Text
  End Function

#End Region

#Region "_ANN"
  '--------------Annotation------------------
  <CommandMethod("AnnAliSeg", CommandFlags.UsePickSet)> Public Shared Sub AnnAliSeg()
    ' This is the gate used throughout the class. When SysLicValidate(0) returns False the command
    ' ends before any prompt or dialog, so the drawing is untouched and no message is printed
    ' here.
    If SysLicValidate(0) = False Then Exit Sub
    ' The command is registered with UsePickSet, so objects already selected when it starts can be
    ' picked up by AnnCmdUtils as the pickfirst set.
    AnnCmdUtils.AlignSegment()
  End Sub
  <CommandMethod("AnnBakMsk")> Public Shared Sub AnnBakMsk()
    If SysLicValidate(0) = False Then Exit Sub
    ' ShowModalDialog shows the form as an AutoCAD modal dialog and blocks until it closes.
    ' Nothing here reads its result, so the form carries out the work itself.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnBackMask())
  End Sub
  <CommandMethod("AnnCpyClp", CommandFlags.UsePickSet)> Public Shared Sub AnnCpyClp()
    If SysLicValidate(0) = False Then Exit Sub
    ' ValueClip, ValueCase, CountOccurances and CountWords all take a pre-selection through
    ' UsePickSet. ValueEdit, registered without that flag, does not.
    AnnCmdUtils.ValueClip()
  End Sub
  <CommandMethod("AnnChgCas", CommandFlags.UsePickSet)> Public Shared Sub AnnChgCas()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.ValueCase()
  End Sub
  <CommandMethod("AnnChgTxt")> Public Shared Sub AnnChgTxt()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.ValueEdit()
  End Sub
  <CommandMethod("AnnCntOcc", CommandFlags.UsePickSet)> Public Shared Sub AnnCntOcc()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.CountOccurances()
  End Sub
  <CommandMethod("AnnCntWrd", CommandFlags.UsePickSet)> Public Shared Sub AnnCntWrd()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.CountWords()
  End Sub
  <CommandMethod("AnnEdtMul")> Public Shared Sub AnnEdtMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnEditMulti())
  End Sub
  <CommandMethod("AnnFndLin", CommandFlags.UsePickSet)> Public Shared Sub AnnFndLin()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.FindWithLine()
  End Sub
  <CommandMethod("AnnFndRep")> Public Shared Sub AnnFndRep()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnFindReplace())
  End Sub
  <CommandMethod("AnnGenNot")> Public Shared Sub AnnGenNot()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnGenNotes())
  End Sub
  <CommandMethod("AnnHndCpy")> Public Shared Sub AnnHndCpy()
    If SysLicValidate(0) = False Then Exit Sub
    ' HandleCopy and HandlePaste are separate commands. Any state passed between them is kept by
    ' AnnCmdUtils, not by this class.
    AnnCmdUtils.HandleCopy()
  End Sub
  <CommandMethod("AnnHndPst")> Public Shared Sub AnnHndPst()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.HandlePaste()
  End Sub
  <CommandMethod("AnnIncCpy")> Public Shared Sub AnnIncCpy()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.IncrementCopy()
  End Sub

  <CommandMethod("AnnIncFil")> Public Shared Sub AnnIncFil()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnIncrFill())
  End Sub
  <CommandMethod("AnnKeyNot")> Public Shared Sub AnnKeyNot()
    If SysLicValidate(0) = False Then Exit Sub
    ' The palette is built once per session. The first run creates the PaletteSet with a fixed
    ' GUID, which AutoCAD uses to remember its docking position and size, and adds one AnnKeyNotes
    ' control. Later runs only make that same instance visible again, so the control keeps its
    ' state.
    If KeyNot Is Nothing Then
      KeyNot = New Autodesk.AutoCAD.Windows.PaletteSet("AnnKeyNot", New Guid("F244E4F4-A630-41C0-867E-7E6999DBEE59"))
      Dim KeyCtl As New AnnKeyNotes : KeyNot.Add("AnnKeyNot", KeyCtl)
      ' Sets the smallest size the user can drag the palette down to, 200 by 500 pixels.
      KeyNot.MinimumSize = New Size(200, 500)
    End If
    KeyNot.Visible = True
  End Sub
  ''' <summary>
  ''' Stays Nothing until AnnKeyNot first runs. Because it is shared, one palette serves every open
  ''' document.
  ''' </summary>
  Private Shared KeyNot As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("AnnNumCnv", CommandFlags.UsePickSet)> Public Shared Sub AnnNumCnv()
    If SysLicValidate(0) = False Then Exit Sub
    ' The four Numeric* commands take a pre-selection through UsePickSet and hand straight to
    ' AnnCmdUtils. AnnNumWrd instead opens a form.
    AnnCmdUtils.NumericConv()
  End Sub
  <CommandMethod("AnnNumDec", CommandFlags.UsePickSet)> Public Shared Sub AnnNumDec()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.NumericDec()
  End Sub
  <CommandMethod("AnnNumEva", CommandFlags.UsePickSet)> Public Shared Sub AnnNumEva()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.NumericEval()
  End Sub
  <CommandMethod("AnnNumFac", CommandFlags.UsePickSet)> Public Shared Sub AnnNumFac()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.NumericFactor()
  End Sub
  <CommandMethod("AnnNumWrd")> Public Shared Sub AnnNumWrd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnNumWords())
  End Sub
  <CommandMethod("AnnPreSuf")> Public Shared Sub AnnPreSuf()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.ValuePreSuf()
  End Sub
  <CommandMethod("AnnRedAlo")> Public Shared Sub AnnRedAlo()
    If SysLicValidate(0) = False Then Exit Sub
    ' Delegates with no arguments. Whatever object picking the command needs happens inside
    ' AnnCmdUtils.ReadAloud.
    AnnCmdUtils.ReadAloud()
  End Sub
  <CommandMethod("AnnRotIns", CommandFlags.UsePickSet)> Public Shared Sub AnnRotIns()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.RotateAtIns()
  End Sub
  <CommandMethod("AnnSurAdd")> Public Shared Sub AnnSurAdd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnSurround())
  End Sub
  <CommandMethod("AnnStyDis", CommandFlags.UsePickSet)> Public Shared Sub AnnStyDis()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.StyleDisEmbed()
  End Sub
  <CommandMethod("AnnStyMrg")> Public Shared Sub AnnStyMrg()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnStyleMerge())
  End Sub
  <CommandMethod("AnnEncTxt")> Public Shared Sub AnnEncTxt()
    If SysLicValidate(0) = False Then Exit Sub
    ' Like the other Ann* dialogs, AnnEncrypt is shown modally. Its result is not examined.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnEncrypt())
  End Sub
  <CommandMethod("AnnStrCod")> Public Shared Sub AnnStrCod()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AnnStripCodes())
  End Sub

  <CommandMethod("AnnMinSiz", CommandFlags.UsePickSet)> Public Shared Sub AnnMinSiz()
    If SysLicValidate(0) = False Then Exit Sub
    ' SetMinSize is the last annotation command and also accepts objects selected beforehand.
    AnnCmdUtils.SetMinSize()
  End Sub

#End Region

#Region "_DIM"
  '--------------Dimension------------------
  <CommandMethod("DimObjJoi")> Public Shared Sub DimObjJoi()
    If SysLicValidate(0) = False Then Exit Sub
    ' The dimension commands split between helper calls on DimCmdUtils (JoinTwoDims, FlagOverride)
    ' and modal forms (DimOverride, DimReport).
    DimCmdUtils.JoinTwoDims()
  End Sub
  <CommandMethod("DimOvrAdd")> Public Shared Sub DimOvrAdd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DimOverride())
  End Sub
  <CommandMethod("DimOvrFlg")> Public Shared Sub DimOvrFlg()
    If SysLicValidate(0) = False Then Exit Sub
    DimCmdUtils.FlagOverride()
  End Sub
  <CommandMethod("DimStyRep")> Public Shared Sub DimStyRep()
    If SysLicValidate(0) = False Then Exit Sub
    ' DimReport opens after the same license gate. None of the dimension commands is registered
    ' with UsePickSet.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DimReport())
  End Sub
#End Region

#Region "_FLD"
  '--------------Fields------------------
  <CommandMethod("AnnFldAdd")> Public Shared Sub AnnFldAdd()
    If SysLicValidate(0) = False Then Exit Sub
    ' The field commands follow the same split: FldLabelObj and FldEditor are modal forms, while
    ' Combine, StripAll, FindLink, TableMtext and UpdateAll run directly from FldCmdUtils.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New FldLabelObj())
  End Sub
  <CommandMethod("AnnFldCom")> Public Shared Sub AnnFldCom()
    If SysLicValidate(0) = False Then Exit Sub
    FldCmdUtils.Combine()
  End Sub
  <CommandMethod("AnnFldCus")> Public Shared Sub AnnFldCus()
    If SysLicValidate(0) = False Then Exit Sub
    If FldCus Is Nothing Then
      ' Built once per session with its own GUID and a single FldQuickCustom control. Its minimum
      ' size is 150 by 200 pixels.
      FldCus = New Autodesk.AutoCAD.Windows.PaletteSet("AnnFldCus", New Guid("93AEEA67-E78E-4DD7-BB14-F0F98EC02F14"))
      Dim FldCtl As New FldQuickCustom : FldCus.Add("AnnFldCus", FldCtl)
      FldCus.MinimumSize = New Size(150, 200)
    End If
    FldCus.Visible = True
  End Sub
  ''' <summary>
  ''' Holds the field palette across commands. It stays Nothing until AnnFldCus first runs.
  ''' </summary>
  Private Shared FldCus As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("AnnFldDel")> Public Shared Sub AnnFldDel()
    If SysLicValidate(0) = False Then Exit Sub
    FldCmdUtils.StripAll()
  End Sub

  <CommandMethod("AnnFldEdt")> Public Shared Sub AnnFldEdt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New FldEditor())
  End Sub

  <CommandMethod("AnnFldFnd")> Public Shared Sub AnnFldFnd()
    If SysLicValidate(0) = False Then Exit Sub
    FldCmdUtils.FindLink()
  End Sub

  <CommandMethod("AnnFldMtx")> Public Shared Sub AnnFldMtx()
    If SysLicValidate(0) = False Then Exit Sub
    FldCmdUtils.TableMtext()
  End Sub
  <CommandMethod("AnnFldUpd")> Public Shared Sub AnnFldUpd()
    If SysLicValidate(0) = False Then Exit Sub
    ' Calls UpdateAll with no selection step here, so anything it acts on is chosen inside
    ' FldCmdUtils.
    FldCmdUtils.UpdateAll()
  End Sub

#End Region

#Region "_MTX"
  '--------------Mtext------------------
  <CommandMethod("AnnValCpy", CommandFlags.UsePickSet)> Public Shared Sub AnnValCpy()
    If SysLicValidate(0) = False Then Exit Sub
    ' AnnValCpy takes a pre-selection. The other commands in this region are registered without
    ' UsePickSet.
    AnnCmdUtils.ValueCopy()
  End Sub
  <CommandMethod("AnnValSwp")> Public Shared Sub AnnValSwp()
    If SysLicValidate(0) = False Then Exit Sub
    AnnCmdUtils.ValueSwap()
  End Sub
  <CommandMethod("MtxModCmd")> Public Shared Sub MtxModCmd()
    If SysLicValidate(0) = False Then Exit Sub
    ' Each MtxExt* command below maps one-to-one to an MtxCmdUtils method with no arguments. Only
    ' the license gate runs before the call.
    MtxCmdUtils.Modify()
  End Sub
  <CommandMethod("MtxJoiLin")> Public Shared Sub MtxJoiLin()
    If SysLicValidate(0) = False Then Exit Sub
    MtxCmdUtils.JoinLines()
  End Sub

  <CommandMethod("MtxMulFmt")> Public Shared Sub MtxMulFmt()
    If SysLicValidate(0) = False Then Exit Sub
    MtxCmdUtils.MultiFormat()
  End Sub

  <CommandMethod("MtxExtChg")> Public Shared Sub MtxExtChg()
    If SysLicValidate(0) = False Then Exit Sub
    MtxCmdUtils.ExtChange()
  End Sub
  <CommandMethod("MtxExtPlc")> Public Shared Sub MtxExtPlc()
    If SysLicValidate(0) = False Then Exit Sub
    MtxCmdUtils.ExtPlace()
  End Sub
  <CommandMethod("MtxExtLnk")> Public Shared Sub MtxExtLnk()
    If SysLicValidate(0) = False Then Exit Sub
    MtxCmdUtils.ExtLink()
  End Sub
  <CommandMethod("MtxExtRem")> Public Shared Sub MtxExtRem()
    If SysLicValidate(0) = False Then Exit Sub
    MtxCmdUtils.ExtRemove()
  End Sub
  <CommandMethod("MtxExtRep")> Public Shared Sub MtxExtRep()
    If SysLicValidate(0) = False Then Exit Sub
    MtxCmdUtils.ExtReplace()
  End Sub
  <CommandMethod("MtxExtUpd")> Public Shared Sub MtxExtUpd()
    If SysLicValidate(0) = False Then Exit Sub
    ' ExtUpdSel is the last external-text action. Like the others, it gets nothing from this class
    ' beyond the gate.
    MtxCmdUtils.ExtUpdSel()
  End Sub
#End Region

#Region "_ATT"
  '--------------Attributes------------------

  <CommandMethod("BlkAttAcq")> Public Shared Sub BlkAttAcq()
    If SysLicValidate(0) = False Then Exit Sub
    ' The attribute commands call AttCmdUtils directly, except BlkAttEva, which opens a palette,
    ' and the Grid, Multiline, Order and Populate commands, which open forms.
    AttCmdUtils.AttrAcquire()
  End Sub

  <CommandMethod("BlkAttElv", CommandFlags.UsePickSet)> Public Shared Sub BlkAttElv()
    If SysLicValidate(0) = False Then Exit Sub
    ' Registered with UsePickSet, so attributed blocks selected before the command starts can be
    ' used.
    AttCmdUtils.AttrElevate()
  End Sub

  <CommandMethod("BlkAttEva")> Public Shared Sub BlkAttEva()
    If SysLicValidate(0) = False Then Exit Sub
    If AttEva Is Nothing Then
      ' Creates the evaluation palette once, with a fixed GUID and one AttEvaluation control, at a
      ' minimum of 275 by 75 pixels. Later calls only show it again.
      AttEva = New Autodesk.AutoCAD.Windows.PaletteSet("BlkAttEva", New Guid("04754E43-85A2-4e7e-A6B8-F51A4097A1D7"))
      Dim FldCtl As New AttEvaluation : AttEva.Add("BlkAttEva", FldCtl)
      AttEva.MinimumSize = New Size(275, 75)
    End If
    AttEva.Visible = True
  End Sub
  ''' <summary>
  ''' Shared reference to the attribute-evaluation palette. It is reused for the rest of the session
  ''' once built.
  ''' </summary>
  Private Shared AttEva As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("BlkAttGrd")> Public Shared Sub BlkAttGrd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AttGridEdit())
  End Sub

  <CommandMethod("BlkAttQui")> Public Shared Sub BlkAttQui()
    If SysLicValidate(0) = False Then Exit Sub
    AttCmdUtils.AttrQuick()
  End Sub

  <CommandMethod("BlkAttMov")> Public Shared Sub BlkAttMov()
    If SysLicValidate(0) = False Then Exit Sub
    AttCmdUtils.AttrMove()
  End Sub

  <CommandMethod("BlkAttMul")> Public Shared Sub BlkAttMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AttMultiline())
  End Sub

  <CommandMethod("BlkAttOrd")> Public Shared Sub BlkAttOrd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AttOrder())
  End Sub

  <CommandMethod("BlkAttPop")> Public Shared Sub BlkAttPop()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AttPopulate())
  End Sub

  <CommandMethod("BlkAttSet", CommandFlags.UsePickSet)> Public Shared Sub BlkAttSet()
    If SysLicValidate(0) = False Then Exit Sub
    ' AttrSetCmd also accepts the pickfirst set.
    AttCmdUtils.AttrSetCmd()
  End Sub

#End Region

#Region "_BLK"
  '--------------BlocksXrefs------------------

  <CommandMethod("BlkBrkIns", CommandFlags.UsePickSet)> Public Shared Sub BlkBrkIns()
    If SysLicValidate(0) = False Then Exit Sub
    ' The method called is BreatAtPoint, spelled as it stands on BlkCmdUtils. The command
    ' registered with AutoCAD is BlkBrkIns.
    BlkCmdUtils.BreatAtPoint()
  End Sub
  <CommandMethod("BlkCntIns")> Public Shared Sub BlkCntIns()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.CountInserts()
  End Sub
  <CommandMethod("BlkDatExp")> Public Shared Sub BlkDatExp()
    If SysLicValidate(0) = False Then Exit Sub
    ' Accepts only INSERT entities whose DXF 66 attributes-follow flag is set, so the user can
    ' pick only block references that carry attributes.
    Dim TheFil As New Autodesk.AutoCAD.EditorInput.SelectionFilter((New List(Of Autodesk.AutoCAD.DatabaseServices.TypedValue) From
                  {New Autodesk.AutoCAD.DatabaseServices.TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "INSERT"),
                   New Autodesk.AutoCAD.DatabaseServices.TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.HasSubentities, 1)}).ToArray)
    Dim TheRes As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(TheFil)
    If TheRes.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
      ' Passes the picked ids to BlkDataExport through the shared AppOidLst, which is replaced on
      ' every successful pick. If the prompt ends with any status other than OK, the list is left
      ' alone and the form is not shown.
      AppOidLst = New List(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)(TheRes.Value.GetObjectIds)
      Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkDataExport())
    End If
  End Sub
  <CommandMethod("BlkDatImp")> Public Shared Sub BlkDatImp()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.DataImport()
  End Sub
  <CommandMethod("BlkDatMgr")> Public Shared Sub BlkDatMgr()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkDataLinkMgr())
  End Sub
  <CommandMethod("BlkDatUbl")> Public Shared Sub BlkDatUbl()
    If SysLicValidate(0) = False Then Exit Sub
    ' UpdateAllBlocks and UpdateDataSource are called on BlkDataLinkSup rather than BlkCmdUtils.
    ' Both work from whatever link data BlkDataLinkMgr manages, with no input from here.
    BlkDataLinkSup.UpdateAllBlocks()
  End Sub
  <CommandMethod("BlkDatUda")> Public Shared Sub BlkDatUda()
    If SysLicValidate(0) = False Then Exit Sub
    BlkDataLinkSup.UpdateDataSource()
  End Sub

  <CommandMethod("BlkDefMgr")> Public Shared Sub BlkDefMgr()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkDefManager())
  End Sub
  <CommandMethod("BlkDynSta")> Public Shared Sub BlkDynSta()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.DynToStatic()
  End Sub
  <CommandMethod("BlkExpMin")> Public Shared Sub BlkExpMin()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.Minsert()
  End Sub
  <CommandMethod("BlkInqRev")> Public Shared Sub BlkInqRev()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkReview())
  End Sub
  <CommandMethod("BlkInsInc")> Public Shared Sub BlkInsInc()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkInsertIncr())
  End Sub
  <CommandMethod("BlkInsObj")> Public Shared Sub BlkInsObj()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkInsertOnObj())
  End Sub
  <CommandMethod("BlkInsMul")> Public Shared Sub BlkInsMul()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.InsertMulti()
  End Sub
  <CommandMethod("BlkInsPlc")> Public Shared Sub BlkInsPlc()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkPlace())
  End Sub
  <CommandMethod("BlkInsPts")> Public Shared Sub BlkInsPts()
    If SysLicValidate(0) = False Then Exit Sub
    ' The Using block disposes the BlkPoints form after it closes. The block name is read from the
    ' shared DiaRes, not from the form itself.
    Using TmpDia As New BlkPoints
      If Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(TmpDia) = System.Windows.Forms.DialogResult.OK Then
        ' Nothing is inserted unless the dialog closed with OK and GenStrings.IsValid accepts
        ' DiaRes.
        If GenStrings.IsValid(DiaRes) Then
          Dim TheFil As String = My.Application.Info.DirectoryPath & "\Data\" & DiaRes & ".dwg"
          ' Picks the scale from the current space. TILEMODE = 1 (model space) gives "1.0"; any
          ' other value gives "0.1".
          Dim TheStrScl As String = IIf(CInt(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("TILEMODE")) = 1, "1.0", "0.1")
          ' For a DiaRes of X in paper space the queued input is _-Insert, the quoted path
          ' …\Data\X.dwg, _S and 0.1, each followed by a carriage return. The insertion-point
          ' prompt that follows is left to the user, and the quotes keep a path containing spaces
          ' as a single answer.
          Dim TheCmd As String = "_-Insert" & vbCr & """" & TheFil & """" & vbCr & "_S" & vbCr & TheStrScl & vbCr
          ' Activates the AutoCAD window by the editor's caption once the modal dialog has closed,
          ' so the queued keystrokes reach the drawing window.
          Microsoft.VisualBasic.AppActivate(SupExtEditor.Caption(SupExtEditor.ActEdt))
          ' Queues the string to run after this command returns instead of executing it inline.
          ' The three flags mean: do not activate another document, wrap up an inactive document,
          ' and echo the command.
          Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.SendStringToExecute(TheCmd, False, True, True)
        End If
      End If
    End Using
  End Sub
  <CommandMethod("BlkInsSng")> Public Shared Sub BlkInsSng()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.InsertSingle()
  End Sub
  <CommandMethod("BlkLayAtt")> Public Shared Sub BlkLayAtt()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.LayerByAttr()
  End Sub
  <CommandMethod("BlkLegGen")> Public Shared Sub BlkLegGen()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkLegend())
  End Sub
  <CommandMethod("BlkMakAno", CommandFlags.UsePickSet)> Public Shared Sub BlkMakAno()
    If SysLicValidate(0) = False Then Exit Sub
    ' MakeAnonymous, like BlkBrkIns, is registered with UsePickSet. The other block commands in
    ' this region are not.
    BlkCmdUtils.MakeAnonymous()
  End Sub
  <CommandMethod("BlkMulDet")> Public Shared Sub BlkMulDet()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkDetach())
  End Sub
  <CommandMethod("BlkMulWrt")> Public Shared Sub BlkMulWrt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkMultiWrite())
  End Sub
  <CommandMethod("BlkNesLst")> Public Shared Sub BlkNesLst()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.NestedList()
  End Sub
  <CommandMethod("BlkRedQui")> Public Shared Sub BlkRedQui()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.Redefine()
  End Sub
  <CommandMethod("BlkRedPro")> Public Shared Sub BlkRedPro()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkRedefine())
  End Sub
  <CommandMethod("BlkRepIns")> Public Shared Sub BlkRepIns()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.Replacement()
  End Sub
  <CommandMethod("BlkSclCpy")> Public Shared Sub BlkSclCpy()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.ScaleCopy()
  End Sub
  <CommandMethod("BlkSelAtt")> Public Shared Sub BlkSelAtt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkSelectAtt())
  End Sub
  <CommandMethod("BlkSclIns")> Public Shared Sub BlkSclIns()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.Scale()
  End Sub
  <CommandMethod("BlkStpIns")> Public Shared Sub BlkStpIns()
    If SysLicValidate(0) = False Then Exit Sub
    Dim TheFil As String = My.Application.Info.DirectoryPath & "\Data\" & "InfoBlok.dwg"
    ' Inside "_S 1.0" the space acts as Enter on the AutoCAD command line, so the scale option and
    ' its value are two answers. The insertion point is left to the user.
    Dim TheCmd As String = "_-Insert" & vbCr & """" & TheFil & """" & vbCr & "_S 1.0" & vbCr
    Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.SendStringToExecute(TheCmd, False, True, True)
  End Sub
  <CommandMethod("BlkSumRep")> Public Shared Sub BlkSumRep()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New BlkSumReport())
  End Sub
  <CommandMethod("BlkUpdIns")> Public Shared Sub BlkUpdIns()
    If SysLicValidate(0) = False Then Exit Sub
    BlkCmdUtils.ReInsert()
  End Sub
  <CommandMethod("BlkVisStd")> Public Shared Sub BlkVisStd()
    If SysLicValidate(0) = False Then Exit Sub
    ' DynVisToStd ends the block region. Like most block commands, it takes no arguments.
    BlkCmdUtils.DynVisToStd()
  End Sub

#End Region

#Region "_CNV"
  '--------------Conversions------------------

  <CommandMethod("CnvLeaMle")> Public Shared Sub CnvLeaMle()
    If SysLicValidate(0) = False Then Exit Sub
    ' Each conversion command calls a matching shared method on Conversions with no further input.
    Conversions.LeaderToMleader()
  End Sub
  <CommandMethod("CnvLinLea")> Public Shared Sub CnvLinLea()
    If SysLicValidate(0) = False Then Exit Sub
    Conversions.LinearToLeader()
  End Sub
  <CommandMethod("CnvRegPln")> Public Shared Sub CnvRegPln()
    If SysLicValidate(0) = False Then Exit Sub
    Conversions.RegionToPoly()
  End Sub
  <CommandMethod("CnvSolFac")> Public Shared Sub CnvSolFac()
    If SysLicValidate(0) = False Then Exit Sub
    ' SolidToOther takes a numeric target: 2 here for faces, 1 in CnvSolPln for polylines.
    Conversions.SolidToOther(2)
  End Sub
  <CommandMethod("CnvSolPln")> Public Shared Sub CnvSolPln()
    If SysLicValidate(0) = False Then Exit Sub
    Conversions.SolidToOther(1)
  End Sub
  <CommandMethod("CnvTxtAmu")> Public Shared Sub CnvTxtAmu()
    If SysLicValidate(0) = False Then Exit Sub
    Conversions.TextToAttMulti()
  End Sub
  <CommandMethod("CnvTxtDef")> Public Shared Sub CnvTxtDef()
    If SysLicValidate(0) = False Then Exit Sub
    Conversions.TextToAttDef()
  End Sub
  <CommandMethod("CnvTxtLea")> Public Shared Sub CnvTxtLea()
    If SysLicValidate(0) = False Then Exit Sub
    Conversions.TextToLeader()
  End Sub
  <CommandMethod("CnvTxtMmu")> Public Shared Sub CnvTxtMmu()
    If SysLicValidate(0) = False Then Exit Sub
    Conversions.TextToMtextMulti()
  End Sub
  <CommandMethod("CnvTxtMtx")> Public Shared Sub CnvTxtMtx()
    If SysLicValidate(0) = False Then Exit Sub
    ' TextToMtextSingle pairs with TextToMtextMulti above; they are two separate Conversions entry
    ' points.
    Conversions.TextToMtextSingle()
  End Sub

#End Region

#Region "_DRW"
  '--------------Draw------------------
  <CommandMethod("DrwArcCmp")> Public Shared Sub DrwArcCmp()
    If SysLicValidate(0) = False Then Exit Sub
    ' Draw commands mostly call DrawCmdUtils directly. Only DrawGridGen and DrawTextOutline open
    ' forms.
    DrawCmdUtils.Complement()
  End Sub

  <CommandMethod("DrwBezSpl")> Public Shared Sub DrwBezSpl()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.BezierSpline()
  End Sub

  <CommandMethod("DrwBndBox", CommandFlags.UsePickSet)> Public Shared Sub DrwBndBox()
    If SysLicValidate(0) = False Then Exit Sub
    ' BoundBox and BoundCenter accept a pre-selection through UsePickSet.
    DrawCmdUtils.BoundBox()
  End Sub
  <CommandMethod("DrwBndCpt", CommandFlags.UsePickSet)> Public Shared Sub DrwBndCpt()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.BoundCenter()
  End Sub
  <CommandMethod("DrwConCir")> Public Shared Sub DrwConCir()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.Concentric()
  End Sub
  <CommandMethod("DrwGrdGen")> Public Shared Sub DrwGrdGen()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DrawGridGen())
  End Sub

  <CommandMethod("DrwLabAzd")> Public Shared Sub DrwLabAzd()
    If SysLicValidate(0) = False Then Exit Sub
    ' LabelDirDis serves two commands through a single-letter code: "A" here and "B" in DrwLabBds.
    DrawCmdUtils.LabelDirDis("A")
  End Sub
  <CommandMethod("DrwLabBds")> Public Shared Sub DrwLabBds()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LabelDirDis("B")
  End Sub
  <CommandMethod("DrwLabCrd")> Public Shared Sub DrwLabCrd()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LabelCoord()
  End Sub
  <CommandMethod("DrwLabDis")> Public Shared Sub DrwLabDis()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LabelDistance()
  End Sub
  <CommandMethod("DrwLabDso", CommandFlags.UsePickSet)> Public Shared Sub DrwLabDso()
    If SysLicValidate(0) = False Then Exit Sub
    ' LabelDisOff and LabelDisObj both accept objects picked before the command.
    DrawCmdUtils.LabelDisOff()
  End Sub
  <CommandMethod("DrwLabDsp", CommandFlags.UsePickSet)> Public Shared Sub DrwLabDsp()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LabelDisObj()
  End Sub
  <CommandMethod("DrwLabPrp")> Public Shared Sub DrwLabPrp()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LabelProperties()
  End Sub
  <CommandMethod("DrwLabXyz")> Public Shared Sub DrwLabXyz()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.CoordLabel()
  End Sub

  <CommandMethod("DrwLeaBas")> Public Shared Sub DrwLeaBas()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LeaderBasic()
  End Sub
  <CommandMethod("DrwLeaCrd")> Public Shared Sub DrwLeaCrd()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LeaderCoordAdd()
  End Sub
  <CommandMethod("DrwLeaDis")> Public Shared Sub DrwLeaDis()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LeaderDist()
  End Sub
  <CommandMethod("DrwLeaSpl")> Public Shared Sub DrwLeaSpl()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LeaderSplined()
  End Sub
  <CommandMethod("DrwLeaCru", CommandFlags.UsePickSet)> Public Shared Sub DrwLeaCru()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LeaderCoordUpd()
  End Sub
  <CommandMethod("DrwLeaTxt")> Public Shared Sub DrwLeaTxt()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LeaderText()
  End Sub
  <CommandMethod("DrwLinFra")> Public Shared Sub DrwLinFra()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.Fractional()
  End Sub
  <CommandMethod("DrwLinJmp")> Public Shared Sub DrwLinJmp()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.LineJump()
  End Sub

  <CommandMethod("DrwMskInt")> Public Shared Sub DrwMskInt()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.MaskInterior()
  End Sub
  <CommandMethod("DrwNetBuf", CommandFlags.UsePickSet)> Public Shared Sub DrwNetBuf()
    If SysLicValidate(0) = False Then Exit Sub
    ' Buffer is the only path-style draw operation in this group that takes a pre-selection.
    DrawCmdUtils.Buffer()
  End Sub
  <CommandMethod("DrwPlnTrv")> Public Shared Sub DrwPlnTrv()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.Traverse()
  End Sub
  <CommandMethod("DrwShaRec")> Public Shared Sub DrwShaRec()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.ShadowRectangle()
  End Sub
  <CommandMethod("DrwPntPer")> Public Shared Sub DrwPntPer()
    If SysLicValidate(0) = False Then Exit Sub
    DrawCmdUtils.PointsAtPerc()
  End Sub
  <CommandMethod("DrwTxtOut")> Public Shared Sub DrwTxtOut()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DrawTextOutline())
  End Sub
  <CommandMethod("DrwWrpPts")> Public Shared Sub DrwWrpPts()
    If SysLicValidate(0) = False Then Exit Sub
    ' ShrinkPoints is the last draw command. Its prompting happens inside DrawCmdUtils.
    DrawCmdUtils.ShrinkPoints()
  End Sub

#End Region

#Region "_DIS"
  '--------------Dispatcher------------------
  <CommandMethod("DisFltDwg")> Public Shared Sub DisFltDwg()
    If SysLicValidate(0) = False Then Exit Sub
    If DwgStr Is Nothing Then
      ' Each floating dispatcher palette is created at most once per session with its own fixed
      ' GUID. The string given to Add, "DwgStr" here, is the caption of the palette's tab, not the
      ' palette name.
      DwgStr = New Autodesk.AutoCAD.Windows.PaletteSet("DisFltDwg", New Guid("64E3A05C-2F3B-44a3-8A80-78F2EB5EE6C8"))
      Dim FltDwg As New DisFltDwgStrip
      DwgStr.Add("DwgStr", FltDwg)
      ' This palette's minimum is only 200 by 25 pixels, enough for a one-row strip.
      DwgStr.MinimumSize = New System.Drawing.Size(200, 25)
    End If
    DwgStr.Visible = True
  End Sub
  ''' <summary>
  ''' Shared holder for the drawing-strip palette. It stays Nothing until DisFltDwg first runs.
  ''' </summary>
  Private Shared DwgStr As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DisFltKey")> Public Shared Sub DisFltKey()
    If SysLicValidate(0) = False Then Exit Sub
    If KeyPal Is Nothing Then
      ' Same lazy pattern for the keyboard palette, with a DisFltKeyboard control at a minimum of
      ' 415 by 105 pixels.
      KeyPal = New Autodesk.AutoCAD.Windows.PaletteSet("DisFltKey", New Guid("F207903A-65E7-4e43-BEAF-1AA93E2DC33F"))
      Dim FltKey As New DisFltKeyboard
      KeyPal.Add("Keyboard", FltKey)
      KeyPal.MinimumSize = New System.Drawing.Size(415, 105)
    End If
    KeyPal.Visible = True
  End Sub
  ''' <summary>
  ''' Keeps the keyboard palette alive between runs of DisFltKey.
  ''' </summary>
  Private Shared KeyPal As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DisFltNum")> Public Shared Sub DisFltNum()
    If SysLicValidate(0) = False Then Exit Sub
    If NumPal Is Nothing Then
      ' The number-pad palette is created once, holding one DisFltNumPad control.
      NumPal = New Autodesk.AutoCAD.Windows.PaletteSet("DisFltNum", New Guid("76DDEC3B-2D5B-44d1-A82B-25E62ADE542C"))
      Dim FltNum As New DisFltNumPad
      NumPal.Add("NumPad", FltNum)
      NumPal.MinimumSize = New System.Drawing.Size(130, 105)
    End If
    NumPal.Visible = True
  End Sub
  ''' <summary>
  ''' Shared reference reused by every later run of DisFltNum.
  ''' </summary>
  Private Shared NumPal As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DisFltOsn")> Public Shared Sub DisFltOsn()
    If SysLicValidate(0) = False Then Exit Sub
    If OsnPal Is Nothing Then
      ' The object-snap palette's minimum is 155 by 430 pixels, the tallest of the dispatcher
      ' palettes.
      OsnPal = New Autodesk.AutoCAD.Windows.PaletteSet("DisFltOsn", New Guid("5A9B7A7A-E9CF-4362-8009-7068445524FA"))
      Dim FltOsn As New DisFltOsnaps
      OsnPal.Add("Osnaps", FltOsn)
      OsnPal.MinimumSize = New System.Drawing.Size(155, 430)
    End If
    OsnPal.Visible = True
  End Sub
  ''' <summary>
  ''' Stays Nothing until DisFltOsn first runs, then holds the same palette for the session.
  ''' </summary>
  Private Shared OsnPal As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DisFltPik")> Public Shared Sub DisFltPik()
    If SysLicValidate(0) = False Then Exit Sub
    If PikPal Is Nothing Then
      ' The pick-list palette holds a DisFltPickList control, with the tab captioned "Picklist".
      PikPal = New Autodesk.AutoCAD.Windows.PaletteSet("DisFltPik", New Guid("89A67B90-6B17-47e0-A5D6-4E434588B5B6"))
      Dim FltPik As New DisFltPickList
      PikPal.Add("Picklist", FltPik)
      PikPal.MinimumSize = New System.Drawing.Size(100, 175)
    End If
    PikPal.Visible = True
  End Sub
  ''' <summary>
  ''' Shared holder for the pick-list palette.
  ''' </summary>
  Private Shared PikPal As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DisFltRel")> Public Shared Sub DisFltRel()
    If SysLicValidate(0) = False Then Exit Sub
    If RelPal Is Nothing Then
      ' The relative palette is created once with a DisFltRelative control and a minimum of 75 by
      ' 185 pixels.
      RelPal = New Autodesk.AutoCAD.Windows.PaletteSet("DisFltRel", New Guid("E1A4A899-E189-401e-A249-FC5B8CF9D1B9"))
      Dim FltRph As New DisFltRelative
      RelPal.Add("Relative", FltRph)
      RelPal.MinimumSize = New System.Drawing.Size(75, 185)
    End If
    RelPal.Visible = True
  End Sub
  ''' <summary>
  ''' Keeps the relative palette between runs.
  ''' </summary>
  Private Shared RelPal As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DisFltSta")> Public Shared Sub DisFltSta()
    If SysLicValidate(0) = False Then Exit Sub
    If LaySta Is Nothing Then
      ' The layer-state palette gets a DisFltLayerState control and a minimum of 75 by 25 pixels.
      LaySta = New Autodesk.AutoCAD.Windows.PaletteSet("DisFltSta", New Guid("89E239A8-C792-42e9-98E6-2D155EF29B67"))
      Dim FltSta As New DisFltLayerState
      LaySta.Add("LayerState", FltSta)
      LaySta.MinimumSize = New System.Drawing.Size(75, 25)
    End If
    LaySta.Visible = True
  End Sub
  ''' <summary>
  ''' Shared holder for the layer-state palette.
  ''' </summary>
  Private Shared LaySta As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DisFmtScr")> Public Shared Sub DisFmtScr()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DisFormatScreen())
  End Sub

  <CommandMethod("DisOrdLay")> Public Shared Sub DisOrdLay()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DisOrderByLayer())
  End Sub
  <CommandMethod("DisSpcTog")> Public Shared Sub DisSpcTog()
    If SysLicValidate(0) = False Then Exit Sub
    ' SpaceToggle and ZoomCommand run directly from DisCmdUtils. ViewSelect below is called on
    ' LyoCmdUtils even though it sits in this region.
    DisCmdUtils.SpaceToggle()
  End Sub
  <CommandMethod("DisVueLyo")> Public Shared Sub DisVueLyoDia()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DisVueSetLayout())
  End Sub
  <CommandMethod("DisVueSel")> Public Shared Sub DisVueSel()
    If SysLicValidate(0) = False Then Exit Sub
    LyoCmdUtils.ViewSelect()
  End Sub
  <CommandMethod("DisZomCmd")> Public Shared Sub DisZomCmd()
    If SysLicValidate(0) = False Then Exit Sub
    DisCmdUtils.ZoomCommand()
  End Sub

#End Region

#Region "_DWG"
  '--------------Drawing------------------
  <CommandMethod("DwgBakAll")> Public Shared Sub DwgBakAll()
    If SysLicValidate(0) = False Then Exit Sub
    ' BackupAll, BackupCur and BackupFol are three separate DwgCmdUtils entry points, with no
    ' options passed from here.
    DwgCmdUtils.BackupAll()
  End Sub
  <CommandMethod("DwgBakCur")> Public Shared Sub DwgBakCur()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.BackupCur()
  End Sub
  <CommandMethod("DwgBakFol")> Public Shared Sub DwgBakFol()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.BackupFol()
  End Sub

  <CommandMethod("DwgBlkRed")> Public Shared Sub DwgBlkRed()
    If SysLicValidate(0) = False Then Exit Sub
    ' FrmOpt tells DwgProcess which mode to open in. It is set immediately before the form is
    ' created and shown, and it keeps its value afterwards until another command overwrites it.
    FrmOpt = "Redefine"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub

  <CommandMethod("DwgCatGen")> Public Shared Sub DwgCatGen()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgCatalog())
  End Sub
  <CommandMethod("DwgClsMul")> Public Shared Sub DwgClsMul()
    If SysLicValidate(0) = False Then Exit Sub
    ' DwgSaveClose serves two commands: FrmOpt is "Close" here and "Save" in DwgSavMul.
    FrmOpt = "Close"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgSaveClose())
  End Sub
  <CommandMethod("DwgCmpDet")> Public Shared Sub DwgCmpDet()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgCompDetail())
  End Sub

  <CommandMethod("DwgColLod")> Public Shared Sub DwgColLod()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.CollectionLoad()
  End Sub
  <CommandMethod("DwgColQui")> Public Shared Sub DwgColQui()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.CollectionQuickSave()
  End Sub
  <CommandMethod("DwgColSav")> Public Shared Sub DwgColSav()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.CollectionSave()
  End Sub
  ''' <summary>
  ''' Session context runs the command at application level rather than inside one document's
  ''' command context. DwgCnvFil, DwgOpnNxt and DwgOpnPrv are registered the same way.
  ''' </summary>
  <CommandMethod("DwgColRel", CommandFlags.Session)> Public Shared Sub DwgColRel()
    If SysLicValidate(0) = False Then Exit Sub
    ' CollectionQuickLoad is the only Collection* action registered with Session context.
    DwgCmdUtils.CollectionQuickLoad()
  End Sub
  <CommandMethod("DwgColXrf")> Public Shared Sub DwgColXrf()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.CollectionAttach()
  End Sub
  <CommandMethod("DwgCmpMul")> Public Shared Sub DwgCmpMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgCompMulti())
  End Sub

  <CommandMethod("DwgCnvFil", CommandFlags.Session)> Public Shared Sub DwgCnvFil()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.Convert()
  End Sub

  <CommandMethod("DwgDelObj")> Public Shared Sub DwgDelObj()
    If SysLicValidate(0) = False Then Exit Sub
    ' Same DwgProcess form as DwgBlkRed, opened in the "Delete" mode.
    FrmOpt = "Delete"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgEduScn")> Public Shared Sub DwgEduScn()
    ' Licensing is checked only on the branch that opens DwgEduScan. Other product types, and
    ' VersionNum values of 20 or more, get a message box without any license call.
    If SupExtEditor.ProductType(SupExtEditor.ActEdt) = SupExtEditor.ProductEnum.AutoCAD Then
      If SupExtEditor.VersionNum(SupExtEditor.ActEdt) < 20 Then
        If SysLicValidate(0) = False Then Exit Sub
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgEduScan())
      Else
        MsgBox("Educational Flag Detection Removed in AutoCAD 2015+")
      End If
    Else
      MsgBox("Not Applicable [" & SupExtEditor.ProductName(SupExtEditor.ActEdt) & "]")
    End If
  End Sub

  <CommandMethod("DwgEdtMul")> Public Shared Sub DwgEdtMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgEditor())
  End Sub
  <CommandMethod("DwgExtAtt")> Public Shared Sub DwgExtAtt()
    If SysLicValidate(0) = False Then Exit Sub
    ' "Blocks", "Tables" and "Extract" below are three more DwgProcess modes, each chosen only by
    ' the string stored in FrmOpt.
    FrmOpt = "Blocks"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgExtTbl")> Public Shared Sub DwgExtTbl()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "Tables"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgExtTxt")> Public Shared Sub DwgExtTxt()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "Extract"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgFndRep")> Public Shared Sub DwgFndRep()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "Replace"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub

  <CommandMethod("DwgHisDia")> Public Shared Sub DwgHisDia()
    If SysLicValidate(0) = False Then Exit Sub
    If DwgHis Is Nothing Then
      ' Unlike the other palettes, the minimum size is set before the DwgHistory control is added.
      ' The set is still built only once per session.
      DwgHis = New Autodesk.AutoCAD.Windows.PaletteSet("DwgHisDia", New Guid("A64DDD72-8920-4487-BBE1-73A9DFAD1BA4"))
      DwgHis.MinimumSize = New System.Drawing.Size(180, 100)
      Dim myCntrl As New DwgHistory : DwgHis.Add("DwgHistory", myCntrl)
    End If
    DwgHis.Visible = True
  End Sub
  ''' <summary>
  ''' Shared holder for the drawing-history palette.
  ''' </summary>
  Private Shared DwgHis As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("DwgImpFlt")> Public Shared Sub DwgImpFlt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgImpFilter())
  End Sub
  <CommandMethod("DwgImpUcs")> Public Shared Sub DwgImpUcs()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgImpUCS())
  End Sub
  <CommandMethod("DwgImpVue")> Public Shared Sub DwgImpVue()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgImpView())
  End Sub
  <CommandMethod("DwgInsMul")> Public Shared Sub DwgInsMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgInsMulti())
  End Sub
  <CommandMethod("DwgLayRen")> Public Shared Sub DwgLayRen()
    If SysLicValidate(0) = False Then Exit Sub
    ' "Layer" and "States" are the layer-related DwgProcess modes.
    FrmOpt = "Layer"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgLaySta")> Public Shared Sub DwgLaySta()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "States"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgOpnBak")> Public Shared Sub DwgOpnBak()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.OpenBackup()
  End Sub

  <CommandMethod("DwgOpnFil")> Public Shared Sub DwgOpnFil()
    If SysLicValidate(0) = False Then Exit Sub
    ' OpnCol is cleared before the form opens, so only paths the DwgOpen form adds on this run are
    ' opened.
    AppSupport.OpnCol.Clear()
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgOpen())
    ' An empty list, for example after Cancel, ends the command before any drawing is opened.
    If AppSupport.OpnCol.Count <= 0 Then Exit Sub
    Dim TheDwg As String = ""
    ' Each path is opened in turn through SupExtEditor.DwgOpen with False as its third argument.
    For Each TheDwg In AppSupport.OpnCol
      SupExtEditor.DwgOpen(SupExtEditor.ActEdt, TheDwg, False)
    Next
    ' After the For Each loop TheDwg still holds the last entry of OpnCol, so the drawing opened
    ' last is the one activated.
    SupExtEditor.Activate(SupExtEditor.ActEdt, TheDwg)
  End Sub
  <CommandMethod("DwgOpnNxt", CommandFlags.Session)> Public Shared Sub DwgOpnNxt()
    If SysLicValidate(0) = False Then Exit Sub
    ' OpenMove takes a step of 1 here and −1 in DwgOpnPrv. Both commands run in Session context.
    DwgCmdUtils.OpenMove(1)
  End Sub
  <CommandMethod("DwgOpnPrv", CommandFlags.Session)> Public Shared Sub DwgOpnPrv()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.OpenMove(-1)
  End Sub

  <CommandMethod("DwgPrcMul")> Public Shared Sub DwgPrcMul()
    If SysLicValidate(0) = False Then Exit Sub
    ' Clearing FrmOpt keeps a mode string left by an earlier command from carrying into
    ' DwgProcess.
    FrmOpt = ""
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgPrpCmd")> Public Shared Sub DwgPrpCmd()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.PropsCommand()
  End Sub
  <CommandMethod("DwgPrpCpy")> Public Shared Sub DwgPrpCpy()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.PropsCopy()
  End Sub
  <CommandMethod("DwgPrpEdt")> Public Shared Sub DwgPrpEdt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgPropsEdit())
  End Sub
  <CommandMethod("DwgPrpExp")> Public Shared Sub DwgPrpExp()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.PropsExport()
  End Sub
  <CommandMethod("DwgPrpImp")> Public Shared Sub DwgPrpImp()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.PropsImport()
  End Sub

  <CommandMethod("DwgPrpPst")> Public Shared Sub DwgPrpPst()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgPropsPaste())
  End Sub

  <CommandMethod("DwgPrpSet")> Public Shared Sub DwgPrpSet()
    If SysLicValidate(0) = False Then Exit Sub
    ' "PropSet" and, further down, "Purge", "Rename", "Repath" and "SetVar" are the remaining
    ' DwgProcess modes.
    FrmOpt = "PropSet"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgPurBak")> Public Shared Sub DwgPurBak()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgPurgeBak())
  End Sub
  <CommandMethod("DwgPurDwl")> Public Shared Sub DwgPurDwl()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.PurgeLocks()
  End Sub
  <CommandMethod("DwgPurFil")> Public Shared Sub DwgPurFil()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "Purge"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgPusObj")> Public Shared Sub DwgPusObj()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgPushObjs())
  End Sub
  <CommandMethod("DwgQueImp")> Public Shared Sub DwgQueImp()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgQuery())
  End Sub
  <CommandMethod("DwgRecFil")> Public Shared Sub DwgRecFil()
    If SysLicValidate(0) = False Then Exit Sub
    DwgCmdUtils.Recover()
  End Sub
  <CommandMethod("DwgRenFil")> Public Shared Sub DwgRenFil()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgRenFiles())
  End Sub
  <CommandMethod("DwgRenLyo")> Public Shared Sub DwgRenLyo()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgRenLayouts())
  End Sub
  <CommandMethod("DwgRenSym")> Public Shared Sub DwgRenSym()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "Rename"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub
  <CommandMethod("DwgRepRef")> Public Shared Sub DwgRepRef()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "Repath"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub

  <CommandMethod("DwgSavAll")> Public Shared Sub DwgSavAll()
    If SysLicValidate(0) = False Then Exit Sub
    ' The count is read before saving so the message can compare totals. With five open drawings
    ' of which three are saved, it prints "DS> 3 of 5 Drawing(s) Saved!".
    Dim TheDwn As Integer = SupExtEditor.DocumentCount(SupExtEditor.ActEdt)
    Dim TheUpn As Integer = SupExtEditor.SaveAll(SupExtEditor.ActEdt)
    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> " & TheUpn.ToString & " of " & TheDwn.ToString & " Drawing(s) Saved!", True)
  End Sub
  <CommandMethod("DwgSavMul")> Public Shared Sub DwgSavMul()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "Save"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgSaveClose())
  End Sub

  <CommandMethod("DwgSetVar")> Public Shared Sub DwgSetVar()
    If SysLicValidate(0) = False Then Exit Sub
    FrmOpt = "SetVar"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgProcess())
  End Sub

  <CommandMethod("DwgSrcFil")> Public Shared Sub DwgSrcFil()
    If SysLicValidate(0) = False Then Exit Sub
    ' Same clear-show-open-activate sequence as DwgOpnFil, with the list filled through the
    ' DwgSearch form.
    AppSupport.OpnCol.Clear()
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New DwgSearch())
    If AppSupport.OpnCol.Count <= 0 Then Exit Sub
    Dim TheDwg As String = ""
    For Each TheDwg In AppSupport.OpnCol
      SupExtEditor.DwgOpen(SupExtEditor.ActEdt, TheDwg, False)
    Next
    ' TheDwg again holds the last path after the loop, so that drawing ends up active.
    SupExtEditor.Activate(SupExtEditor.ActEdt, TheDwg)
  End Sub
#End Region

#Region "_EXP"
  '--------------Export------------------
  <CommandMethod("ExpGraFil", CommandFlags.UsePickSet)> Public Shared Sub ExpGraFil()
    If SysLicValidate(0) = False Then Exit Sub
    ' SvgExport takes a pre-selection through UsePickSet, the only flag used in this region.
    MiscCmdUtils.SvgExport()
  End Sub
#End Region

#Region "_HAT"
  '--------------Hatch------------------
  <CommandMethod("HatBufOfs")> Public Shared Sub HatBufOfs()
    If SysLicValidate(0) = False Then Exit Sub
    ' The hatch commands call HatchCmdUtils directly. Only RestoreBounds is registered with
    ' UsePickSet.
    HatchCmdUtils.BufferOffset()
  End Sub
  <CommandMethod("HatPatGen")> Public Shared Sub HatPatGen()
    If SysLicValidate(0) = False Then Exit Sub
    HatchCmdUtils.MakePattern()
  End Sub
  <CommandMethod("HatResBnd", CommandFlags.UsePickSet)> Public Shared Sub HatResBnd()
    If SysLicValidate(0) = False Then Exit Sub
    HatchCmdUtils.RestoreBounds()
  End Sub
  <CommandMethod("HatSetCur")> Public Shared Sub HatSetCur()
    If SysLicValidate(0) = False Then Exit Sub
    HatchCmdUtils.SetCurrent()
  End Sub


#End Region

#Region "_IMG"
  '--------------Image------------------
  <CommandMethod("ImgAliFlt", CommandFlags.UsePickSet)> Public Shared Sub ImgAliFlt()
    If SysLicValidate(0) = False Then Exit Sub
    ' Image commands mix direct ImgCmdUtils calls, modal forms and one palette (ImgLnkBro).
    ' AlignFloat accepts a pre-selection.
    ImgCmdUtils.AlignFloat()
  End Sub
  <CommandMethod("ImgAppEdt")> Public Shared Sub ImgAppEdt()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.LaunchEditor()
  End Sub
  <CommandMethod("ImgAttFil")> Public Shared Sub ImgAttFil()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgAttach())
  End Sub
  <CommandMethod("ImgBatPrc")> Public Shared Sub ImgBatPrc()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgProcessor())
  End Sub
  <CommandMethod("ImgBndBlk")> Public Shared Sub ImgBndBlk()
    If SysLicValidate(0) = False Then Exit Sub
    ' The ImgBindSng form is disposed by Using after it closes, yet its InsBlk and BlkNam values
    ' are still read inside the block.
    Using TmpRes As New ImgBindSng
      If Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(TmpRes) = System.Windows.Forms.DialogResult.OK Then
        If TmpRes.InsBlk = True Then
          Microsoft.VisualBasic.AppActivate(SupExtEditor.Caption(SupExtEditor.ActEdt))
          ' BlkNam is sent as a block name without quotes, so a name containing spaces would split
          ' into separate answers. The scale is fixed at 1.0, and the insertion point is left to
          ' the user.
          Dim TheCmd As String = "_-Insert" & vbCr & TmpRes.BlkNam & vbCr & "_S" & vbCr & "1.0" & vbCr
          Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.SendStringToExecute(TheCmd, False, True, True)
        End If
      End If
    End Using
  End Sub
  <CommandMethod("ImgBndMul")> Public Shared Sub ImgBndMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgBindMul())
  End Sub
  <CommandMethod("ImgCapIns")> Public Shared Sub ImgCapIns()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgCaptureIns())
  End Sub
  <CommandMethod("ImgCatGen")> Public Shared Sub ImgCatGen()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgCatalog())
  End Sub
  <CommandMethod("ImgClpBnd")> Public Shared Sub ImgClpBnd()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.BoundClip()
  End Sub
  <CommandMethod("ImgClpCpy")> Public Shared Sub ImgClpCpy()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.ClipCopy()
  End Sub
  <CommandMethod("ImgClpPst")> Public Shared Sub ImgClpPst()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.ClipPaste()
  End Sub
  <CommandMethod("ImgClpUpd")> Public Shared Sub ImgClpUpd()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.ClipUpdate()
  End Sub
  ''' <summary>
  ''' This method and several below are instance Subs rather than Shared. For these, AutoCAD creates
  ''' an AppCommands instance per document the first time one of them runs.
  ''' </summary>
  <CommandMethod("ImgConMul", CommandFlags.UsePickSet)> Public Sub ImgConMul()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.Consolidate()
  End Sub
  <CommandMethod("ImgDrwObj")> Public Sub ImgDrwObj()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.DrawObjects()
  End Sub
  <CommandMethod("ImgEraAre", CommandFlags.UsePickSet)> Public Sub ImgEraAre()
    If SysLicValidate(0) = False Then Exit Sub
    ' ClearAreas accepts a pre-selection like Consolidate above.
    ImgCmdUtils.ClearAreas()
  End Sub
  <CommandMethod("ImgExiEdt")> Public Shared Sub ImgExiEdt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgExifEditor())
  End Sub
  <CommandMethod("ImgExtRec")> Public Sub ImgExtRec()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.Extract()
  End Sub
  <CommandMethod("ImgFaxIns")> Public Shared Sub ImgFaxIns()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgFax())
  End Sub
  <CommandMethod("ImgFltGeo", CommandFlags.UsePickSet)> Public Shared Sub ImgFltGeo()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.FloatGeo()
  End Sub
  <CommandMethod("ImgGenBnd")> Public Shared Sub ImgGenBnd()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.BoundGen()
  End Sub
  <CommandMethod("ImgInfLst", CommandFlags.UsePickSet)> Public Shared Sub ImgInfLst()
    If SysLicValidate(0) = False Then Exit Sub
    ' InfoList and InfoLabel both take the pickfirst set.
    ImgCmdUtils.InfoList()
  End Sub
  <CommandMethod("ImgJoiMul")> Public Shared Sub ImgJoiMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgJoin())
  End Sub
  <CommandMethod("ImgLabNam", CommandFlags.UsePickSet)> Public Shared Sub ImgLabNam()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.InfoLabel()
  End Sub
  <CommandMethod("ImgLodAll")> Public Sub ImgLodAll()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.ReloadAll()
  End Sub
  <CommandMethod("ImgLnkBro")> Public Shared Sub ImgLnkBro()
    If SysLicValidate(0) = False Then Exit Sub
    If ImgBro Is Nothing Then
      ' The image-browse palette is built once with an ImgBrowse control at a minimum of 100 by
      ' 100 pixels. Its shared field is declared at the end of this region.
      ImgBro = New Autodesk.AutoCAD.Windows.PaletteSet("ImgLnkBro", New Guid("C97E6852-CCCF-4cfe-A290-4470E63F54A1"))
      Dim myCntrl As New ImgBrowse : ImgBro.Add("ImageBrowse", myCntrl)
      ImgBro.MinimumSize = New System.Drawing.Size(100, 100)
    End If
    ImgBro.Visible = True
  End Sub
  <CommandMethod("ImgMakBlk")> Public Sub ImgMakBlk()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.Block()
  End Sub
  <CommandMethod("ImgMulPrc", CommandFlags.UsePickSet)> Public Sub ImgMulPrc()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.Processor()
  End Sub
  ''' <summary>
  ''' The method name RasOcrChr differs from the registered command ImgOcrChr. Users type ImgOcrChr.
  ''' </summary>
  <CommandMethod("ImgOcrChr")> Public Sub RasOcrChr()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgCharExtract())
  End Sub
  <CommandMethod("ImgPdfExp", CommandFlags.UsePickSet)> Public Shared Sub ImgPdfExp()
    If SysLicValidate(0) = False Then Exit Sub
    ' PdfExport accepts a pre-selection. PdfTools and the PdfImport form do not.
    ImgCmdUtils.PdfExport()
  End Sub
  <CommandMethod("ImgPdfImp")> Public Shared Sub ImgPdfImp()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgPdfImport())
  End Sub
  <CommandMethod("ImgPdfToo")> Public Shared Sub ImgPdfToo()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.PdfTools()
  End Sub
  <CommandMethod("ImgPikEdt")> Public Shared Sub ImgPikEdt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgEditor())
  End Sub
  <CommandMethod("ImgPurDef")> Public Shared Sub ImgPurDef()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.PurgeByDefs()
  End Sub
  <CommandMethod("ImgSclInd", CommandFlags.UsePickSet)> Public Shared Sub ImgSclInd()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.ScaleIndependent()
  End Sub
  <CommandMethod("ImgSclRot", CommandFlags.UsePickSet)> Public Shared Sub ImgSclRot()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.ScaleRotate()
  End Sub
  <CommandMethod("ImgSplMul")> Public Shared Sub ImgSplMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgSplit())
  End Sub

  <CommandMethod("ImgVecSng")> Public Shared Sub ImgVecSng()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgVecSng())
  End Sub

  <CommandMethod("ImgVecMul")> Public Shared Sub ImgVecMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ImgVecMul())
  End Sub

  <CommandMethod("ImgVueWin")> Public Sub ImgVueWin()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.WindowsView()
  End Sub
  <CommandMethod("ImgWldIns")> Public Shared Sub ImgWldIns()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.WorldInsert()
  End Sub
  <CommandMethod("ImgWldFil", CommandFlags.UsePickSet)> Public Shared Sub ImgWldFil()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.WorldMakeFile()
  End Sub
  ''' <summary>
  ''' The command users type is ImgWldKey. The method's own name plays no part in how AutoCAD calls
  ''' it.
  ''' </summary>
  <CommandMethod("ImgWldKey")> Public Shared Sub dstp_ImgWldKey()
    If SysLicValidate(0) = False Then Exit Sub
    ImgCmdUtils.WorldMakeDwgs()
  End Sub

  ''' <summary>
  ''' Shared holder for the image-browse palette created by ImgLnkBro.
  ''' </summary>
  Private Shared ImgBro As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

#End Region

#Region "_IMP"
  '--------------Import------------------
  <CommandMethod("ImpPdfFil")> Public Shared Sub ImpPdfFil()
    If SysLicValidate(0) = False Then Exit Sub
    ' PdfManager opens with FrmOpt "TabIns" here and "TabToo" from GenPdfMan, one form for two
    ' entry points.
    FrmOpt = "TabIns"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PdfManager())
  End Sub
  <CommandMethod("ImpPdfUnd")> Public Shared Sub ImpPdfUnd()
    If SysLicValidate(0) = False Then Exit Sub
    MiscCmdUtils.PdfPages()
  End Sub
  <CommandMethod("ImpShpFil")> Public Shared Sub ImpShpFil()
    If SysLicValidate(0) = False Then Exit Sub
    ' ShapeFile and VectorBlock are the import helpers on ImpCmdUtils. They receive no arguments.
    ImpCmdUtils.ShapeFile()
  End Sub
  <CommandMethod("ImpGraFil")> Public Shared Sub ImpGraFil()
    If SysLicValidate(0) = False Then Exit Sub
    ImpCmdUtils.VectorBlock()
  End Sub
#End Region

#Region "_INQ"
  '--------------Inquiry------------------
  <CommandMethod("QTR", CommandFlags.Transparent)> Public Shared Sub ArcQtrSnp()
    ' Transparent commands can be typed with a leading apostrophe while another command is
    ' prompting, for example 'QTR at a point prompt. DO2 and AU are registered the same way.
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.QuarterSnap()
  End Sub
  <CommandMethod("DO2", CommandFlags.Transparent)> Public Shared Sub PntStaOfs()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.PntStaOffset()
  End Sub

  <CommandMethod("InqAreTwo")> Public Shared Sub InqAreTwo()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.Area2Point()
  End Sub
  <CommandMethod("InqColPts")> Public Shared Sub InqColPts()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.CollectPoints()
  End Sub
  <CommandMethod("InqColUse")> Public Shared Sub InqColUse()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New InqColorsUsed())
  End Sub
  <CommandMethod("InqCntLay")> Public Shared Sub InqCntLay()
    If SysLicValidate(0) = False Then Exit Sub
    ' The inquiry commands mostly call InqCmdUtils directly. The list and compare views open as
    ' modal forms.
    InqCmdUtils.CountBylayer()
  End Sub
  <CommandMethod("InqCrdPre")> Public Shared Sub InqCrdPre()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.CoordPrecision()
  End Sub
  <CommandMethod("InqDisCal")> Public Shared Sub InqDisCal()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.DistCalculator()
  End Sub
  <CommandMethod("InqDisHvs")> Public Shared Sub InqDisHvs()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.Dist2Point()
  End Sub
  <CommandMethod("InqDisPre")> Public Shared Sub InqDisPre()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.DistPrecision()
  End Sub
  <CommandMethod("InqDisObj")> Public Shared Sub InqDisObj()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.DistOnObject()
  End Sub
  <CommandMethod("InqDotNet")> Public Shared Sub InqDotNet()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New InqDotNet())
  End Sub
  <CommandMethod("InqDetLst")> Public Shared Sub InqDetLst()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New InqDetailList())
  End Sub
  <CommandMethod("InqDwgSta")> Public Shared Sub DwgSta()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.DrawingReport()
  End Sub
  <CommandMethod("InqGrdLst")> Public Shared Sub InqGrdLst()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New InqGridList())
  End Sub
  <CommandMethod("InqObjClo")> Public Shared Sub InqObjClo()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.ClosestObject()
  End Sub

  <CommandMethod("InqObjHov")> Public Shared Sub InqObjHov()
    If SysLicValidate(0) = False Then Exit Sub

    ' Echoes both shared flags first, for example "DS> Hover Status [Enabled] Showing [Primary]".
    ' HovEna and HovNes keep their values between runs.
    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Hover Status [" & IIf(HovEna, "Enabled", "Disabled") &
            "] Showing [" & IIf(HovNes, "Nested", "Primary") & "]", True)
    ' The Select Case has no Case Else, so an empty reply or an unmatched keyword leaves both
    ' flags unchanged.
    Dim TheOpt As String = AcdApp.PmtGetKeyWord("DS> Hover Options ", "Disable Enable Primary Nested Settings", "", False)
    Select Case TheOpt
      Case "Disable" : HovEna = False
      Case "Enable"
        ' Enable sets HovEna even when the warning is shown. The HovIni registry value only
        ' decides whether the message box appears.
        If GenRegistry.RegGetValue("ZalvaVio", "Hover", "HovIni", False) = False Then
          MsgBox("Hover reactors are not turned on, use the Settings option.", MsgBoxStyle.Exclamation, "ZalvaVio")
        End If
        HovEna = True
      Case "Primary" : HovNes = False
      Case "Nested" : HovNes = True
      Case "Settings"
        ' Settings opens AppSettings with FrmOpt set to "PagHover" first, the same form GenSysDef
        ' opens with whatever FrmOpt last held.
        FrmOpt = "PagHover"
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AppSettings())
    End Select
  End Sub

  <CommandMethod("InqObjTwo")> Public Shared Sub InqObjTwo()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.ClosestTwoObjects()
  End Sub
  <CommandMethod("InqPntClo")> Public Shared Sub InqPntClo()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.ClosestTo()
  End Sub
  <CommandMethod("InqProPrp")> Public Shared Sub InqProPrp()
    If SysLicValidate(0) = False Then Exit Sub
    InqCmdUtils.ProfileProps()
  End Sub
  <CommandMethod("InqPstCmp")> Public Shared Sub InqPstCmp()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New InqPstComp())
  End Sub
  <CommandMethod("InqPstLst")> Public Shared Sub InqPstLst()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New InqPstList())
  End Sub
  <CommandMethod("InqRecLst", CommandFlags.UsePickSet)> Public Shared Sub InqRecLst()
    If SysLicValidate(0) = False Then Exit Sub
    ' RectangleList is the only inquiry command registered with UsePickSet.
    InqCmdUtils.RectangleList()
  End Sub
#End Region

#Region "_LYO"
  '--------------Layout------------------
  <CommandMethod("LyoBatPrc")> Public Shared Sub LyoBatPrc()
    If SysLicValidate(0) = False Then Exit Sub
    ' Layout commands call LyoCmdUtils or LyoViewPortCmds, or open forms. LyoMgrDia is the only
    ' palette.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LyoBatchProc())
  End Sub
  <CommandMethod("LyoDelAll")> Public Shared Sub LyoDelAll()
    If SysLicValidate(0) = False Then Exit Sub
    LyoCmdUtils.DeleteAll()
  End Sub
  <CommandMethod("LyoFrmUnd")> Public Shared Sub LyoFrmUnd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LyoUnderlay())
  End Sub
  <CommandMethod("LyoMgrDia")> Public Shared Sub LyoMgrDia()
    If SysLicValidate(0) = False Then Exit Sub
    If LyoMgr Is Nothing Then
      ' The layout-manager palette is created once with one LyoManager control and a minimum of
      ' 175 by 280 pixels.
      LyoMgr = New Autodesk.AutoCAD.Windows.PaletteSet("LyoMgrDia", New Guid("A77E5248-43E5-4db9-BE61-2A3F091F8FCA"))
      Dim LayoutManagerControl As New LyoManager
      LyoMgr.Add("LyoMgrDia", LayoutManagerControl)
      LyoMgr.MinimumSize = New System.Drawing.Size(175, 280)
    End If
    LyoMgr.Visible = True
  End Sub
  ''' <summary>
  ''' Shared holder for the layout-manager palette.
  ''' </summary>
  Private Shared LyoMgr As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("LyoQuiSel")> Public Shared Sub LyoQuiSel()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LyoSelect())
  End Sub
  <CommandMethod("LyoRecCnv", CommandFlags.UsePickSet)> Public Shared Sub LyoRecCnv()
    If SysLicValidate(0) = False Then Exit Sub
    LyoCmdUtils.RectConvert()
  End Sub
  <CommandMethod("LyoSavFil")> Public Shared Sub LyoSavFil()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LyoSaveFile())
  End Sub

  <CommandMethod("LyoVptTyp")> Public Shared Sub LyoVptTyp()
    If SysLicValidate(0) = False Then Exit Sub
    ' Polygonal and ToggleLock are called on LyoViewPortCmds, a different class from the other
    ' layout helpers.
    LyoViewPortCmds.Polygonal()
  End Sub
  <CommandMethod("LyoVptTog")> Public Shared Sub LyoVptTog()
    If SysLicValidate(0) = False Then Exit Sub
    LyoViewPortCmds.ToggleLock()
  End Sub
  <CommandMethod("LyoVptVis")> Public Shared Sub LyoVptVis()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LyoViewPortLayVis())
  End Sub
  <CommandMethod("LyoVueCnv")> Public Shared Sub LyoVueCnv()
    If SysLicValidate(0) = False Then Exit Sub
    LyoCmdUtils.ViewConvert()
  End Sub

#End Region

#Region "_LAY"
  '--------------Layer------------------
  <CommandMethod("LayCmdOnn")> Public Shared Sub LayCmdOnn()
    ' Sets the shared AppSupport.CmdLay flag with no license check. LayCmdOff clears the same
    ' flag.
    AppSupport.CmdLay = True
  End Sub
  <CommandMethod("LayCmdOff")> Public Shared Sub LayCmdOff()
    AppSupport.CmdLay = False
  End Sub
  <CommandMethod("LayLitObj")> Public Shared Sub LayLitObj()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.SelectObjects()
  End Sub
  <CommandMethod("LayStaCmp")> Public Shared Sub LayStaCmp()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LayStateComp())
  End Sub
  <CommandMethod("LayStaQui")> Public Shared Sub LayStaQui()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LayStateQsave())
  End Sub

  <CommandMethod("LayTblEra")> Public Shared Sub LayTblEra()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.EraseObjects()
  End Sub
  <CommandMethod("LayTblFrz")> Public Shared Sub LayTblFrz()
    If SysLicValidate(0) = False Then Exit Sub
    ' TableProcess and TableRestore share numeric codes, so each pair undoes the other: 1 is used
    ' by LayTblLok and LayTblUnl, 2 by LayTblFrz and LayTblThw, and 3 by LayTblOff and LayTblOnn.
    LayCmdUtils.TableProcess(2)
  End Sub
  <CommandMethod("LayTblJoi")> Public Shared Sub LayTblJoi()
    If SysLicValidate(0) = False Then Exit Sub
    ' LayTblJoi calls MoveObjects, not a Table* method.
    LayCmdUtils.MoveObjects()
  End Sub
  <CommandMethod("LayTblLib")> Public Shared Sub LayTblLib()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LayLibrarian())
  End Sub
  <CommandMethod("LayTblLok")> Public Shared Sub LayTblLok()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.TableProcess(1)
  End Sub
  <CommandMethod("LayTblMan")> Public Shared Sub LayTblMan()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LayManager())
  End Sub
  <CommandMethod("LayTblOff")> Public Shared Sub LayTblOff()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.TableProcess(3)
  End Sub
  <CommandMethod("LayTblOnn")> Public Shared Sub LayTblOnn()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.TableRestore(3)
  End Sub
  <CommandMethod("LayTblPrp")> Public Shared Sub LayTblPrp()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LayProperties())
  End Sub
  <CommandMethod("LayTblRep")> Public Shared Sub LayTblRep()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LayReport())
  End Sub
  <CommandMethod("LayTblSet")> Public Shared Sub LayTblSet()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.SetCurrent()
  End Sub
  <CommandMethod("LayTblThw")> Public Shared Sub LayTblThw()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.TableRestore(2)
  End Sub
  <CommandMethod("LayTblUnl")> Public Shared Sub LayTblUnl()
    If SysLicValidate(0) = False Then Exit Sub
    LayCmdUtils.TableRestore(1)
  End Sub
#End Region

#Region "_GEN"
  '-------------General------------------
  <CommandMethod("AU", CommandFlags.Transparent)> Public Shared Sub GenAltUni()
    ' AU is transparent, so AltUnits can be called in the middle of another command's prompt.
    If SysLicValidate(0) = False Then Exit Sub
    MiscCmdUtils.AltUnits()
  End Sub

  <CommandMethod("GenAidDel")> Public Shared Sub GenAidDel()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AppIdDelete())
  End Sub

  <CommandMethod("GenAidLst")> Public Shared Sub GenAidLst()
    If SysLicValidate(0) = False Then Exit Sub
    MiscCmdUtils.AppIdList()
  End Sub
  <CommandMethod("GenAidRen")> Public Shared Sub GenAidRen()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AppIdRename())
  End Sub
  <CommandMethod("GenDwgNot")> Public Shared Sub GenDwgNot()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New GenDwgNotes())
  End Sub
  <CommandMethod("GenLtpMgr")> Public Shared Sub GenLtpMgr()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LtypeManager())
  End Sub
  <CommandMethod("GenLinLeg")> Public Shared Sub GenLinLeg()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LtypeLegend())
  End Sub
  <CommandMethod("GenLtpScl")> Public Shared Sub GenLtpScl()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New LtypeScale())
  End Sub

  <CommandMethod("GenPdfMan")> Public Shared Sub GenPdfMan()
    If SysLicValidate(0) = False Then Exit Sub
    ' Same PdfManager form as ImpPdfFil, opened with FrmOpt "TabToo".
    FrmOpt = "TabToo"
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PdfManager())
  End Sub
  <CommandMethod("GenPtsImp")> Public Shared Sub GenPtsImp()
    If SysLicValidate(0) = False Then Exit Sub
    MiscCmdUtils.PointFile()
  End Sub
  <CommandMethod("GenPtsExp")> Public Shared Sub GenPtsExp()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PntExport())
  End Sub

  <CommandMethod("GenPltFil")> Public Shared Sub GenPltFil()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PlotFileMgr())
  End Sub
  <CommandMethod("GenPltMrg")> Public Shared Sub GenPltMrg()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PlotMailMerge())
  End Sub

  <CommandMethod("GenQuiKey")> Public Shared Sub GenQuiKey()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New QuickKeys())
  End Sub
  <CommandMethod("GenSysDef")> Public Shared Sub GenSysDef()
    If SysLicValidate(0) = False Then Exit Sub
    ' GenSysDef does not set FrmOpt, so AppSettings opens with whatever value the last command
    ' left there.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New AppSettings())
  End Sub
  <CommandMethod("GenVarEdt")> Public Shared Sub GenVarEdt()
    ' When VersionNum is 19 or more, the built-in dialog is used and no license check runs. Lower
    ' values fall back to the add-in's VariableEdit form after the gate.
    If SupExtEditor.VersionNum(SupExtEditor.ActEdt) >= 19 Then
      ' In "_.SYSVDLG", the underscore requests the English command name whatever the interface
      ' language, and the dot requests the built-in command even if it has been undefined.
      SupExtEditor.SendCommand(SupExtEditor.ActEdt, "_.SYSVDLG" & vbCr, False, True, True)
    Else
      If SysLicValidate(0) = False Then Exit Sub
      Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New VariableEdit())
    End If
  End Sub
#End Region

#Region "_OBJ"
  '--------------Objects------------------
  <CommandMethod("ObjAliStk")> Public Shared Sub ObjAliStk()
    If SysLicValidate(0) = False Then Exit Sub
    ' Object commands mostly call ObjCmdUtils. ObjDatMgr opens a palette, and ObjGrpCmd calls
    ' ObjGroupCmd instead.
    ObjCmdUtils.AlignStack()
  End Sub
  <CommandMethod("ObjBrkDiv")> Public Shared Sub ObjBrkDiv()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.BreakDivide()
  End Sub
  <CommandMethod("ObjBrkMea")> Public Shared Sub ObjBrkMea()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.BreakMeasure()
  End Sub
  <CommandMethod("ObjBrkPnt")> Public Shared Sub ObjBrkPnt()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.BreakAtPoint()
  End Sub
  <CommandMethod("ObjClnCir", CommandFlags.UsePickSet)> Public Shared Sub ObjClnCir()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.CircleClean()
  End Sub
  <CommandMethod("ObjCirRes", CommandFlags.UsePickSet)> Public Shared Sub ObjCirRes()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.CircleRestore()
  End Sub
  <CommandMethod("ObjCnvTyp")> Public Shared Sub ObjCnvTyp()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.ConvertType()
  End Sub
  <CommandMethod("ObjDatMgr")> Public Shared Sub ObjDatMgr()
    If SysLicValidate(0) = False Then Exit Sub
    If DatEdt Is Nothing Then
      ' The object-data palette is created once. KeepFocus = True keeps keyboard focus in the
      ' palette rather than handing it back to the drawing window.
      DatEdt = New Autodesk.AutoCAD.Windows.PaletteSet("ObjDatMgr", New Guid("138CB1BA-DD8A-44CA-8248-40C1DFC7D11E"))
      Dim myCntrl As New ObjDataEdit : DatEdt.Add("ObjDatMgr", myCntrl)
      DatEdt.MinimumSize = New System.Drawing.Size(275, 75) : DatEdt.KeepFocus = True
    End If
    DatEdt.Visible = True
  End Sub
  ''' <summary>
  ''' Shared holder for the object-data palette.
  ''' </summary>
  Private Shared DatEdt As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

  <CommandMethod("ObjDelDup", CommandFlags.UsePickSet)> Public Shared Sub ObjDelDup()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.DeleteDups()
  End Sub
  <CommandMethod("ObjDelNul")> Public Shared Sub ObjDelNul()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.DelNullText()
  End Sub
  <CommandMethod("ObjDelPrx")> Public Shared Sub ObjDelPrx()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.DelProxies()
  End Sub

  <CommandMethod("ObjDelZer", CommandFlags.UsePickSet)> Public Shared Sub ObjDelZer()
    If SysLicValidate(0) = False Then Exit Sub
    ' DeleteDups and DelZeroLen accept a pre-selection. DelNullText and DelProxies are registered
    ' without UsePickSet.
    ObjCmdUtils.DelZeroLen()
  End Sub
  <CommandMethod("ObjElvTxt")> Public Shared Sub ObjElvTxt()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.ElevateAnno()
  End Sub
  <CommandMethod("ObjExpLow", CommandFlags.UsePickSet)> Public Shared Sub ObjExpLow()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.ExplodeLow()
  End Sub
  <CommandMethod("ObjGluLin")> Public Shared Sub ObjGluLin()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.GlueLines()
  End Sub

  <CommandMethod("ObjGrpCmd")> Public Shared Sub ObjGrpCmd()
    If SysLicValidate(0) = False Then Exit Sub
    ObjGroupCmd.ObjGrpCmd()
  End Sub

  <CommandMethod("ObjGrpMgr")> Public Shared Sub ObjGrpMgr()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ObjGroupDia())
  End Sub

  <CommandMethod("ObjHypEdt")> Public Shared Sub ObjHypEdt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ObjHyperEdit())
  End Sub
  <CommandMethod("ObjHypOpn")> Public Shared Sub ObjHypOpn()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.HyperLaunch()
  End Sub

  <CommandMethod("ObjLayCol", CommandFlags.UsePickSet)> Public Shared Sub ObjLayCol()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.LayerByColor()
  End Sub
  <CommandMethod("ObjLayTyp", CommandFlags.UsePickSet)> Public Shared Sub ObjLayTyp()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.LayerByType()
  End Sub
  <CommandMethod("ObjMgrDia")> Public Shared Sub ObjMgrDia()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ObjManager())
  End Sub

  <CommandMethod("ObjModFlt", CommandFlags.UsePickSet)> Public Shared Sub ObjModFlt()
    If SysLicValidate(0) = False Then Exit Sub
    ' Flatten, like most of the rotate, scale and select commands below, takes the pickfirst set.
    ObjCmdUtils.Flatten()
  End Sub

  <CommandMethod("ObjNudMov")> Public Shared Sub ObjNudMov()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ObjNudge())
  End Sub
  <CommandMethod("ObjOfsTwo", CommandFlags.UsePickSet)> Public Shared Sub ObjOfsTwo()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.OffsetsDual()
  End Sub
  <CommandMethod("ObjOidCmd")> Public Shared Sub ObjOidCmd()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.HandleCmds()
  End Sub

  <CommandMethod("ObjPrpGrd")> Public Shared Sub ObjPrpGrd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ObjPropGrid())
  End Sub
  <CommandMethod("ObjPurExt")> Public Shared Sub ObjPurExt()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.PurgeExternals()
  End Sub
  <CommandMethod("ObjRotCtr", CommandFlags.UsePickSet)> Public Shared Sub ObjRotCtr()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.RotateMiddle()
  End Sub
  <CommandMethod("ObjRotObj")> Public Shared Sub ObjRotObj()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.RotateOptions()
  End Sub
  <CommandMethod("ObjSclCtr", CommandFlags.UsePickSet)> Public Shared Sub ObjSclCtr()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.ScaleMiddle()
  End Sub
  <CommandMethod("ObjSclUni")> Public Shared Sub ObjSclUni()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.ScaleUnits()
  End Sub
  <CommandMethod("ObjSclXyz", CommandFlags.UsePickSet)> Public Shared Sub ObjSclXyz()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.ScaleXYZ()
  End Sub
  <CommandMethod("ObjSelAre", CommandFlags.UsePickSet)> Public Shared Sub ObjSelAre()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.SelectByArea()
  End Sub
  <CommandMethod("ObjSelElv", CommandFlags.UsePickSet)> Public Shared Sub ObjSelElv()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.SelectByElev()
  End Sub
  <CommandMethod("ObjSelNon", CommandFlags.UsePickSet)> Public Shared Sub ObjSelNon()
    If SysLicValidate(0) = False Then Exit Sub
    ' SelectNon, SelectByArea and SelectByElev are selection helpers that accept objects already
    ' selected.
    ObjCmdUtils.SelectNon()
  End Sub

  <CommandMethod("ObjSetCur", CommandFlags.UsePickSet)> Public Shared Sub ObjSetCur()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.SetCurrent()
  End Sub
  <CommandMethod("ObjShrWrp", CommandFlags.UsePickSet)> Public Shared Sub ObjShrWrp()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.ShrinkWrap()
  End Sub
  <CommandMethod("ObjSnpOpt")> Public Shared Sub ObjSnpOpt()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.SnapOptions()
  End Sub
  <CommandMethod("ObjUcsFix", CommandFlags.UsePickSet)> Public Shared Sub ObjUcsFix()
    If SysLicValidate(0) = False Then Exit Sub
    ObjCmdUtils.FixExtrusion()
  End Sub
  <CommandMethod("ObjUndDel")> Public Shared Sub ObjUndDel()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New ObjUnErase())
  End Sub
  <CommandMethod("ObjXdaStr", CommandFlags.UsePickSet)> Public Shared Sub ObjXdaStr()
    If SysLicValidate(0) = False Then Exit Sub
    ' XDataStrip ends the object region and also takes a pre-selection.
    ObjCmdUtils.XDataStrip()
  End Sub
#End Region

#Region "_PATH"
  '-------------Path------------------
  <CommandMethod("PFV", CommandFlags.Transparent)> Public Shared Sub PthFolVtx()
    If SysLicValidate(0) = False Then Exit Sub
    ' PFV is transparent, so Follow can supply input to a command that is already prompting.
    PathCmdUtils.Follow()
  End Sub
  <CommandMethod("PthBrkOpt")> Public Shared Sub PthBrkOpt()
    If SysLicValidate(0) = False Then Exit Sub
    ' Each path command maps to one PathCmdUtils method, with only the license gate in front of
    ' it.
    PathCmdUtils.Break()
  End Sub
  <CommandMethod("PthClsOpt")> Public Shared Sub PthClsOpt()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Close()
  End Sub
  <CommandMethod("PthCnvTyp")> Public Shared Sub PthCnvTyp()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Convert()
  End Sub
  <CommandMethod("PthChgOrg")> Public Shared Sub PthChgOrg()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Origin()
  End Sub
  <CommandMethod("PthDatOut")> Public Shared Sub PthDatOut()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Output()
  End Sub
  <CommandMethod("PthDifCmp")> Public Shared Sub PthDifCmp()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Difference()
  End Sub
  <CommandMethod("PthDrwOfs")> Public Shared Sub PthDrwOfs()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Offsets()
  End Sub
  <CommandMethod("PthElvOpt")> Public Shared Sub PthElvOpt()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Elevations()
  End Sub
  <CommandMethod("PthGeoAud")> Public Shared Sub PthGeoAud()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Audit()
  End Sub
  <CommandMethod("PthGrdElv")> Public Shared Sub PthGrdElv()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Grade()
  End Sub
  <CommandMethod("PthInqSta")> Public Shared Sub PthInqSta()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Stats()
  End Sub
  <CommandMethod("PthMrkOpt")> Public Shared Sub PthMrkOpt()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Mark()
  End Sub
  <CommandMethod("PthPrjSur")> Public Shared Sub PthPrjSur()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Project()
  End Sub
  <CommandMethod("PthRemArc")> Public Shared Sub PthRemArc()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.RemoveArcs()
  End Sub
  <CommandMethod("PthResArc")> Public Shared Sub PthResArc()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.RestoreArcs()
  End Sub
  <CommandMethod("PthSclOpt")> Public Shared Sub PthSclOpt()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Scale()
  End Sub
  <CommandMethod("PthSelCmd")> Public Shared Sub PthSelCmd()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.SelectBy()
  End Sub
  <CommandMethod("PthSegAdj")> Public Shared Sub PthSegAdj()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Segment()
  End Sub
  <CommandMethod("PthSegRev")> Public Shared Sub PthSegRev()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Reverse()
  End Sub
  <CommandMethod("PthSegStr")> Public Shared Sub PthSegStr()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Straighten()
  End Sub
  <CommandMethod("PthSetClk")> Public Shared Sub PthSetClk()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.SetClkWise()
  End Sub
  <CommandMethod("PthVtxDen")> Public Shared Sub PthVtxDen()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Densify()
  End Sub
  <CommandMethod("PthVtxFil")> Public Shared Sub PthVtxFil()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Fillet()
  End Sub
  <CommandMethod("PthVtxIns")> Public Shared Sub PthVtxIns()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Insert()
  End Sub
  <CommandMethod("PthVtxLin")> Public Shared Sub PthVtxLin()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.Linear()
  End Sub
  <CommandMethod("PthVtxTag")> Public Shared Sub PthVtxTag()
    If SysLicValidate(0) = False Then Exit Sub
    PathCmdUtils.TagEdit()
  End Sub
  <CommandMethod("PthVtxWed")> Public Shared Sub PthVtxWed()
    If SysLicValidate(0) = False Then Exit Sub
    ' Weed is the last path helper. None of the path commands is registered with UsePickSet.
    PathCmdUtils.Weed()
  End Sub
#End Region

#Region "_PLN"
  '-------------Polyline------------------
  <CommandMethod("PlnClsChk")> Public Shared Sub PlnClsChk()
    If SysLicValidate(0) = False Then Exit Sub
    ' Polyline commands call PolyCmdUtils or open Poly* forms. Fillet, Proportional and Commit
    ' accept a pre-selection.
    PolyCmdUtils.FixClose()
  End Sub
  <CommandMethod("PlnCnvInt")> Public Shared Sub PlnCnvInt()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.ConvTo3dByIsect()
  End Sub
  <CommandMethod("PlnCnvNod")> Public Shared Sub PlnCnvNod()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.ConvTo3dByNodes()
  End Sub
  <CommandMethod("PlnDrwCon")> Public Shared Sub PlnDrwCon()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.DrawContinue()
  End Sub
  <CommandMethod("PlnDrwMid")> Public Shared Sub PlnDrwMid()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.DrawMidway()
  End Sub
  <CommandMethod("PlnEdtDia")> Public Shared Sub PlnEdtDia()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PolyEditor())
  End Sub
  <CommandMethod("PlnEdtElv")> Public Shared Sub PlnEdtElv()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PolyEditElev())
  End Sub

  <CommandMethod("PlnFilMul", CommandFlags.UsePickSet)> Public Shared Sub PlnFilMul()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.Fillet()
  End Sub
  <CommandMethod("PlnGrdRep")> Public Shared Sub PlnGrdRep()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PolyGradeRep())
  End Sub
  <CommandMethod("PlnMetBnd")> Public Shared Sub PlnMetBnd()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PolyMetsBnds())
  End Sub
  <CommandMethod("PlnOfs3dp")> Public Shared Sub PlnOfs3dp()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.Offset3d()
  End Sub
  <CommandMethod("PlnProWid", CommandFlags.UsePickSet)> Public Shared Sub PlnProWid()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.Proportional()
  End Sub
  <CommandMethod("PlnPrjVtx")> Public Shared Sub PlnPrjVtx()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.Project()
  End Sub
  <CommandMethod("PlnPrpSla")> Public Shared Sub PlnPrpSla()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.Slant()
  End Sub
  <CommandMethod("PlnSetDir")> Public Shared Sub PlnSetDir()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New PolyDirection())
  End Sub
  <CommandMethod("PlnSplCom", CommandFlags.UsePickSet)> Public Shared Sub PlnSplCom()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.Commit()
  End Sub

  <CommandMethod("PlnVtxDel")> Public Shared Sub PlnVtxDel()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.VertexDelete()
  End Sub
  <CommandMethod("PlnVtxEdt")> Public Shared Sub PlnVtxEdt()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.VertexEdit()
  End Sub
  <CommandMethod("PlnVtxIns")> Public Shared Sub PlnVtxIns()
    If SysLicValidate(0) = False Then Exit Sub
    PolyCmdUtils.VertexInsert()
  End Sub

#End Region

#Region "_SOL"
  '-------------Solid------------------
  <CommandMethod("SolConHul", CommandFlags.UsePickSet)> Public Shared Sub SurConHul()
    If SysLicValidate(0) = False Then Exit Sub
    ' The method names begin with Sur, but the commands registered are SolConHul and SolExpFac.
    SolCmdUtils.ConvexHull()
  End Sub
  <CommandMethod("SolExpFac", CommandFlags.UsePickSet)> Public Shared Sub SurExpFac()
    If SysLicValidate(0) = False Then Exit Sub
    ' ExplodeToFaces runs only when SupExtSolid3d.StlOutCapable is True. Otherwise the user sees a
    ' one-line notice and nothing changes.
    If SupExtSolid3d.StlOutCapable = True Then
      SolCmdUtils.ExplodeToFaces()
    Else
      SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Current engine cannot process this command", True)
    End If
  End Sub
  <CommandMethod("SolExtPth", CommandFlags.UsePickSet)> Public Shared Sub SolExtPth()
    If SysLicValidate(0) = False Then Exit Sub
    SolCmdUtils.ExtrudePath()
  End Sub

#End Region

#Region "_SUR"
  '-------------Surface------------------
  <CommandMethod("SurBrkObj")> Public Shared Sub SurBrkObj()
    If SysLicValidate(0) = False Then Exit Sub
    ' Surface commands are spread over SurCmdUtils, MesCmdUtils and FacCmdUtils, selected per
    ' command.
    SurCmdUtils.Break()
  End Sub

  <CommandMethod("SurDrwCon")> Public Shared Sub SurDrwCon()
    If SysLicValidate(0) = False Then Exit Sub
    MesCmdUtils.Contour()
  End Sub
  <CommandMethod("SurDrwEdg")> Public Shared Sub SurDrwEdg()
    If SysLicValidate(0) = False Then Exit Sub
    MesCmdUtils.Edges()
  End Sub

  <CommandMethod("SurFacCon")> Public Shared Sub SurFacCon()
    If SysLicValidate(0) = False Then Exit Sub
    FacCmdUtils.FaceCmds()
  End Sub

  <CommandMethod("SurInqRep")> Public Shared Sub SurInqRep()
    If SysLicValidate(0) = False Then Exit Sub
    SurCmdUtils.Report()
  End Sub
  <CommandMethod("SurMakNew", CommandFlags.UsePickSet)> Public Shared Sub SurMakNew()
    If SysLicValidate(0) = False Then Exit Sub
    SurCmdUtils.Create()
  End Sub
  <CommandMethod("SurMesCnv")> Public Shared Sub SurMesCnv()
    If SysLicValidate(0) = False Then Exit Sub
    MesCmdUtils.ConvertFile()
  End Sub
  <CommandMethod("SurMesFrg", CommandFlags.UsePickSet)> Public Shared Sub SurMesFrg()
    If SysLicValidate(0) = False Then Exit Sub
    ' ExplodeMesh is the only mesh helper registered with UsePickSet.
    MesCmdUtils.ExplodeMesh()
  End Sub
  <CommandMethod("SurMesImp")> Public Shared Sub SurMesImp()
    If SysLicValidate(0) = False Then Exit Sub
    MesCmdUtils.ImportFile()
  End Sub
  <CommandMethod("SurMesSta")> Public Shared Sub SurMesSta()
    If SysLicValidate(0) = False Then Exit Sub
    MesCmdUtils.Statistics()
  End Sub

#End Region

#Region "_TBL"
  '-------------Tables------------------

  <CommandMethod("TblCnvAtt")> Public Shared Sub TblCnvAtt()
    If SysLicValidate(0) = False Then Exit Sub
    ' Table commands open TblConv* and other forms, or call TblCmdUtils.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New TblConvBlock())
  End Sub
  <CommandMethod("TblCnvMtx")> Public Shared Sub TblCnvMtx()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New TblConvMtext())
  End Sub
  <CommandMethod("TblCnvTxt")> Public Shared Sub TblCnvTxt()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New TblConvText())
  End Sub
  <CommandMethod("TblExpClp")> Public Shared Sub TblExpClp()
    If SysLicValidate(0) = False Then Exit Sub
    ' ExportTo and ImportFrom are shared entry points that take a TblCmdUtils.TblPrcFmt value.
    ' Clip and File appear in both directions, Word only for export, and Excel in both.
    TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.Clip)
  End Sub
  <CommandMethod("TblExpFil")> Public Shared Sub TblExpFil()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.File)
  End Sub
  <CommandMethod("TblExpWrd")> Public Shared Sub TblExpWrd()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.Word)
  End Sub
  <CommandMethod("TblExpXls")> Public Shared Sub TblExpXls()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.Excel)
  End Sub
  <CommandMethod("TblImpClp")> Public Shared Sub TblImpClp()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.Clip)
  End Sub
  <CommandMethod("TblImpFil")> Public Shared Sub TblImpFil()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.File)
  End Sub
  <CommandMethod("TblImpXls")> Public Shared Sub TblImpXls()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.Excel)
  End Sub
  <CommandMethod("TblInsImg")> Public Shared Sub TblInsImg()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.InsertImage()
  End Sub
  <CommandMethod("TblMakCal")> Public Shared Sub TblMakCal()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New TblCalendar())
  End Sub
  <CommandMethod("TblMakNew")> Public Shared Sub TblMakNew()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New TblCreateNew())
  End Sub
  <CommandMethod("TblModDec")> Public Shared Sub TblModDec()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.StripCodes()
  End Sub

  <CommandMethod("TblModJoi")> Public Shared Sub TblModJoi()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.JoinTwo()
  End Sub
  <CommandMethod("TblSrtRow")> Public Shared Sub TblSrtRow()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New TblSortRows())
  End Sub
  <CommandMethod("TblStyScl")> Public Shared Sub TblStyScl()
    If SysLicValidate(0) = False Then Exit Sub
    TblCmdUtils.StyleScale()
  End Sub
  <CommandMethod("TblSubSel")> Public Shared Sub TblSubSel()
    If SysLicValidate(0) = False Then Exit Sub
    If SubSel Is Nothing Then
      ' The sub-selection palette is created once, with a minimum of 230 by 265 pixels. KeepFocus
      ' keeps key input in the palette.
      SubSel = New Autodesk.AutoCAD.Windows.PaletteSet("TblSubSel", New Guid("F64F5D65-43D8-46B3-A1A2-C822AB17FCD6"))
      Dim TmpCtl As New TblSubSelection
      SubSel.Add("TblSubSel", TmpCtl)
      SubSel.MinimumSize = New System.Drawing.Size(230, 265)
      SubSel.KeepFocus = True
    End If
    SubSel.Visible = True
  End Sub
  ''' <summary>
  ''' Shared holder for the table sub-selection palette.
  ''' </summary>
  Private Shared SubSel As Autodesk.AutoCAD.Windows.PaletteSet = Nothing

#End Region

#Region "_XRF"
  '-------------Xref------------------

  <CommandMethod("XrfAttMul")> Public Shared Sub XrfAttMul()
    If SysLicValidate(0) = False Then Exit Sub
    ' Xref commands open Xref* forms or call XrefCmdUtils.
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New XrefAttach())
  End Sub
  <CommandMethod("XrfDetMul")> Public Shared Sub XrfDetMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New XrefDetach())
  End Sub
  <CommandMethod("XrfDwgMan")> Public Shared Sub XrfDwgMan()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New XrefManager())
  End Sub
  <CommandMethod("XrfExtMul")> Public Shared Sub XrfExtMul()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New XrefExtract())
  End Sub
  <CommandMethod("XrfLayCmp")> Public Shared Sub XrfLayCmp()
    If SysLicValidate(0) = False Then Exit Sub
    XrefCmdUtils.LayerCompare()
  End Sub

  <CommandMethod("XrfRevRef")> Public Shared Sub XrfRevRef()
    If SysLicValidate(0) = False Then Exit Sub
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New XrefLookup())
  End Sub

  <CommandMethod("XrfOpnDwg")> Public Shared Sub XrfOpnDwg()
    If SysLicValidate(0) = False Then Exit Sub
    ' OpnCol is cleared, filled through XrefOpen and then opened the same way as in DwgOpnFil,
    ' with the last path activated.
    AppSupport.OpnCol.Clear()
    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(New XrefOpen())
    If AppSupport.OpnCol.Count <= 0 Then Exit Sub
    Dim TheDwg As String = ""
    For Each TheDwg In AppSupport.OpnCol
      SupExtEditor.DwgOpen(SupExtEditor.ActEdt, TheDwg, False)
    Next
    SupExtEditor.Activate(SupExtEditor.ActEdt, TheDwg)
  End Sub

  <CommandMethod("XrfPthTyp")> Public Shared Sub XrfPthTyp()
    If SysLicValidate(0) = False Then Exit Sub
    ' ChangePathType and PurgeUnused are the last XrefCmdUtils calls. Both run after the license
    ' gate with no arguments.
    XrefCmdUtils.ChangePathType()
  End Sub
  <CommandMethod("XrfPurUnu")> Public Shared Sub XrfPurUnu()
    If SysLicValidate(0) = False Then Exit Sub
    XrefCmdUtils.PurgeUnused()
  End Sub

#End Region

End Class
