' Test set-up: a drawing of the CAD host stand-in with a line, a circle and a text, and the
' command line fed from a string (Console.SetIn) with its output kept (Console.SetOut).
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Drawing
  Public Doc As Document
  Public LineId, CircleId, TextId As ObjectId

  Public Sub New()
    Doc = Application.DocumentManager.Add("")
    Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      LineId = Ms.AppendEntity(New Line(New Point3d(0, 0, 0), New Point3d(10, 0, 5)))
      CircleId = Ms.AppendEntity(New Circle(New Point3d(10, 10, 0), Vector3d.ZAxis, 2))
      TextId = Ms.AppendEntity(New DBText With {.Position = New Point3d(20, 0, 0), .Height = 1, .TextString = "ABC"})
      Tr.Commit()
    End Using
  End Sub

  Public ReadOnly Property HandleList As String
    Get
      Return String.Join(" ", {LineId, CircleId, TextId}.Select(Function(i) i.Handle.ToString))
    End Get
  End Property

  Public Function Open(Of T As Entity)(Id As ObjectId) As T
    Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
      Return CType(Tr.GetObject(Id, OpenMode.ForRead), T)
    End Using
  End Function

  ''' <summary>Runs an action with the command line answered by the lines given; returns what it wrote.</summary>
  Public Shared Function Feed(Answers As String, Act As Action) As String
    Dim OldIn As TextReader = Console.In, OldOut As TextWriter = Console.Out
    Dim Out As New StringWriter
    Console.SetIn(New StringReader(Answers)) : Console.SetOut(Out)
    Try
      Act()
    Finally
      Console.SetIn(OldIn) : Console.SetOut(OldOut)
    End Try
    Return Out.ToString
  End Function

  ''' <summary>Mono's file dialogs open in the last folder used (its MWFConfig setting), slow in a crowded one such as /tmp: this sets it to the small folder given (made if missing) and returns that folder.</summary>
  Public Shared Function DialogFolder(Dir As String) As String
    Directory.CreateDirectory(Dir)
    GetType(System.Windows.Forms.Form).Assembly.GetType("System.Windows.Forms.MWFConfig")?.GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", Dir})
    Return Dir
  End Function

  ''' <summary>Runs the action while a timer hands the first modal dialog that shows (of the kind given, by its type's name) to OnDlg (which closes it); an answer that fails closes the dialog (no run left waiting) and is thrown once the action ends.</summary>
  Public Shared Sub WithDialog(Act As Action, OnDlg As Action(Of System.Windows.Forms.Form), Optional Kind As String = "")
    Dim Failed As Exception = Nothing
    Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 50}
    AddHandler Tmr.Tick, Sub()
                           Dim Dlg As System.Windows.Forms.Form = System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).LastOrDefault(Function(F) Not F.IsDisposed AndAlso F.Visible AndAlso F.Modal AndAlso (Kind = "" OrElse F.GetType.Name = Kind))
                           If Dlg Is Nothing Then Return
                           Tmr.Stop()
                           Try
                             OnDlg(Dlg)
                           Catch Ex As Exception
                             Failed = Ex
                             Dlg.Close()
                           End Try
                         End Sub
    Tmr.Start()
    Try
      Act()
    Finally
      Tmr.Stop() : Tmr.Dispose()
    End Try
    If Failed IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failed).Throw()
  End Sub

  ''' <summary>The text of the message box that the action shows (closed as soon as seen).</summary>
  Public Shared Function MessageOf(Act As Action) As String
    Dim Msg As String = ""
    WithDialog(Act, Sub(Dlg)
                      Msg = CStr(Dlg.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dlg))
                      Dlg.Close()
                    End Sub)
    Return Msg
  End Function

  ''' <summary>
  ''' Runs the action answering Mono's modal windows: each file dialog gets the next file (typed in
  ''' its name box, then Open or Save), each message box is read and answered OK (or Yes).
  ''' The file dialogs open in the folder given, else the first file's (Mono's setting of the last one). Returns the messages.
  ''' </summary>
  Public Shared Function AnswerFiles(Files() As String, Act As Action, Optional Dir As String = Nothing) As List(Of String)
    DialogFolder(If(Dir, Path.GetDirectoryName(Files(0))))
    Dim Msgs As New List(Of String)
    Dim Nxt As Integer = 0
    Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 100}
    AddHandler Tmr.Tick, Sub()
                           For Each Frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList
                             If Not Frm.Visible OrElse Not Frm.IsHandleCreated OrElse "done".Equals(Frm.Tag) Then Continue For
                             Dim All As List(Of System.Windows.Forms.Control) = AllControls(Frm)
                             If Frm.GetType.Name = "MessageBoxForm" Then
                               Frm.Tag = "done"
                               Msgs.Add(CStr(Frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm)))
                               Dim Yes As System.Windows.Forms.Button = All.OfType(Of System.Windows.Forms.Button).First(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))
                               Frm.BeginInvoke(New Action(AddressOf Yes.PerformClick))
                               Exit For
                             End If
                             Dim Box As System.Windows.Forms.ComboBox = All.OfType(Of System.Windows.Forms.ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown)
                             Dim Btn As System.Windows.Forms.Button = All.OfType(Of System.Windows.Forms.Button).FirstOrDefault(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", "")))
                             If Box Is Nothing OrElse Btn Is Nothing OrElse Nxt >= Files.Length Then Continue For
                             Frm.Tag = "done"
                             Box.Text = Files(Nxt) : Nxt += 1
                             ' Clicked after this tick: a message box that Save shows (overwrite?) needs the timer.
                             Frm.BeginInvoke(New Action(AddressOf Btn.PerformClick))
                             Exit For
                           Next
                         End Sub
    Tmr.Start()
    Try
      Act()
    Finally
      Tmr.Stop() : Tmr.Dispose()
    End Try
    Return Msgs
  End Function
  Public Shared Function AllControls(Ctl As System.Windows.Forms.Control) As List(Of System.Windows.Forms.Control)
    Dim Res As New List(Of System.Windows.Forms.Control)
    For Each SubCtl As System.Windows.Forms.Control In Ctl.Controls
      Res.Add(SubCtl)
      Res.AddRange(AllControls(SubCtl))
    Next
    Return Res
  End Function

  ''' <summary>Adds the entity to the drawing's model space.</summary>
  Public Shared Function Add(Dwg As Drawing, Ent As Entity) As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Add = Ms.AppendEntity(Ent)
      Tr.Commit()
    End Using
  End Function

  ''' <summary>The plug-in's folder (the tests' own: ZalvaVio.dll and CadRunner.exe are copied there).</summary>
  Public Shared ReadOnly Property PlgDir As String
    Get
      Return Path.GetDirectoryName(New Uri(GetType(Drawing).Assembly.CodeBase).LocalPath)
    End Get
  End Property

  ''' <summary>Runs CadRunner.exe under mono on the plug-in with the command lines given (Opts, each followed by a space, go before the plug-in); returns what it printed.</summary>
  Public Shared Function RunHost(Input As String, Optional Opts As String = "") As String
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "AppCuiWrn", True) 'the one-time notice is a modal box
    Dim Psi As New Diagnostics.ProcessStartInfo("mono", """" & Path.Combine(PlgDir, "CadRunner.exe") & """ " & Opts & """" & Path.Combine(PlgDir, "ZalvaVio.dll") & """") With {
      .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = PlgDir}
    Psi.EnvironmentVariables("MONO_IOMAP") = "all"
    Using P As Diagnostics.Process = Diagnostics.Process.Start(Psi)
      P.StandardInput.Write(Input) : P.StandardInput.Close()
      Dim Out As String = P.StandardOutput.ReadToEnd
      P.WaitForExit()
      Assert.Equal(0, P.ExitCode)
      Return Out
    End Using
  End Function

  ''' <summary>A dialog of the plug-in, made (not shown) as its command makes it.</summary>
  Public Shared Function Dialog(Name As String) As Object
    Return Activator.CreateInstance(GetType(ZalvaVio.AppSupport).Assembly.GetType("ZalvaVio." & Name))
  End Function

  ''' <summary>A dialog's control or private field, by name.</summary>
  Public Shared Function Ctl(Frm As Object, Name As String) As Object
    Dim Prp As Reflection.PropertyInfo = Frm.GetType.GetProperty(Name, AnyMember)
    If Prp IsNot Nothing Then Return Prp.GetValue(Frm)
    Return Frm.GetType.GetField(Name, AnyMember).GetValue(Frm)
  End Function

  ''' <summary>Runs a dialog's private method.</summary>
  Public Shared Sub Run(Frm As Object, Name As String, ParamArray Args() As Object)
    Frm.GetType.GetMethod(Name, AnyMember).Invoke(Frm, Args)
  End Sub
  Private Const AnyMember As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance

  ''' <summary>
  ''' Runs the action and answers the windows it opens: a message box is closed (as by Esc); a file
  ''' dialog takes the next reply as its file name(s) and is accepted (cancelled when none is left);
  ''' an input box takes the next reply (Nothing keeps its default) and is accepted. Returns the
  ''' message texts, file dialog titles and input prompts in the order they came (also kept in Seen
  ''' when given, for an action that throws). A file dialog that names no folder opens in Mono's last
  ''' one (kept per user): Dir, not a crowded one that other runs left there.
  ''' </summary>
  Public Shared Function AnswerWindows(Dir As String, Replies As String(), Act As Action, Optional Seen As List(Of String) = Nothing) As List(Of String)
    If Seen Is Nothing Then Seen = New List(Of String)
    Dim Done As New HashSet(Of System.Windows.Forms.Form), Nxt As Integer = 0
    Dim Inst As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    DialogFolder(Dir)
    Using Tmr As New System.Windows.Forms.Timer With {.Interval = 50}
      AddHandler Tmr.Tick,
        Sub()
          For Each Frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList
            If Done.Contains(Frm) OrElse Not Frm.Visible Then Continue For
            Dim TxtFld As Reflection.FieldInfo = Frm.GetType.GetField("msgbox_text", Inst)
            Dim OwnFld As Reflection.FieldInfo = Frm.GetType.GetField("owner", Inst)
            Dim FilDlg As System.Windows.Forms.FileDialog = If(OwnFld Is Nothing, Nothing, TryCast(OwnFld.GetValue(Frm), System.Windows.Forms.FileDialog))
            If TxtFld IsNot Nothing Then
              Done.Add(Frm) : Seen.Add(CStr(TxtFld.GetValue(Frm))) : Frm.Close()
            ElseIf FilDlg IsNot Nothing Then
              ' Mono's file view makes the pictures' thumbnails on a thread that waits for this one while
              ' it holds the lock that closing the dialog takes: it is stopped a tick before the answer.
              Dim FilVue As Object = GetType(System.Windows.Forms.FileDialog).GetField("mwfFileView", Inst)?.GetValue(FilDlg)
              Dim ThmMak As Object = FilVue?.GetType.GetField("thumbCreator", Inst)?.GetValue(FilVue)
              Dim ThmStp As Reflection.FieldInfo = ThmMak?.GetType.GetField("stopped", Inst)
              If ThmStp IsNot Nothing AndAlso Not CBool(ThmStp.GetValue(ThmMak)) Then ThmStp.SetValue(ThmMak, True) : Continue For
              Done.Add(Frm) : Seen.Add(FilDlg.Title)
              If Nxt < Replies.Length Then
                CType(GetType(System.Windows.Forms.FileDialog).GetField("fileNameComboBox", Inst).GetValue(FilDlg), System.Windows.Forms.ComboBox).Text = Replies(Nxt) : Nxt += 1
                Frm.BeginInvoke(Sub() GetType(System.Windows.Forms.FileDialog).GetMethod("OnClickOpenSaveButton", Inst).Invoke(FilDlg, {Nothing, EventArgs.Empty}))
              Else
                Frm.BeginInvoke(Sub() Frm.Close())
              End If
            ElseIf Frm.GetType Is GetType(System.Windows.Forms.Form) AndAlso Frm.AcceptButton IsNot Nothing Then
              Done.Add(Frm) : Seen.Add(Frm.Controls.OfType(Of System.Windows.Forms.Label).First.Text)
              If Nxt < Replies.Length Then
                If Replies(Nxt) IsNot Nothing Then Frm.Controls.OfType(Of System.Windows.Forms.TextBox).First.Text = Replies(Nxt)
                Nxt += 1
              End If
              Frm.BeginInvoke(Sub() Frm.AcceptButton.PerformClick())
            End If
          Next
        End Sub
      Tmr.Start()
      Act()
    End Using
    Return Seen
  End Function

  ''' <summary>Takes a disposed control's handlers off a host object's events (the palette joins them for the session).</summary>
  Public Shared Sub Unhook(Src As Object, Target As Object)
    If Src Is Nothing Then Return
    For Each Fld As Reflection.FieldInfo In Src.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
      Dim Del As [Delegate] = TryCast(Fld.GetValue(Src), [Delegate])
      If Del Is Nothing Then Continue For
      For Each Itm As [Delegate] In Del.GetInvocationList.Where(Function(d) d.Target Is Target)
        Del = [Delegate].Remove(Del, Itm)
      Next
      Fld.SetValue(Src, Del)
    Next
  End Sub

  ''' <summary>Runs what the palette buttons queued on the command line (as the host does after the current command), its prompts answered by the lines given, and returns the echo.</summary>
  Public Shared Function Queued(Act As Action, Optional Answers As String = "") As String
    Return Feed(Answers, Sub()
                      Act()
                      CadHost.Host.Execute("_.REDRAW")
                    End Sub)
  End Function

  ''' <summary>Answers the next of Mono's common dialogs (its form is a DialogForm): Answer gets the dialog once it has read its folder; a timer ticks in the dialog's own loop.</summary>
  Public Shared Sub AnswerDialogForm(Answer As Action(Of Object), Act As Action)
    Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 100}
    AddHandler Tmr.Tick, Sub(s, e)
                           For Each Frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                             If Frm.GetType.Name = "DialogForm" AndAlso Frm.Visible Then
                               Tmr.Stop()
                               For i As Integer = 1 To 10
                                 Threading.Thread.Sleep(50) : System.Windows.Forms.Application.DoEvents()
                               Next
                               Answer(Frm.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm))
                               Exit For
                             End If
                           Next
                         End Sub
    Tmr.Start()
    Try
      Act()
    Finally
      Tmr.Dispose()
    End Try
  End Sub

  ''' <summary>A small PNG file of the pixels given, one string per row: R red, B blue, others white (System.Drawing reached by name).</summary>
  Public Shared Function PngFile(Fil As String, ParamArray Rows() As String) As String
    Const Drw As String = ", System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
    Dim ClrTyp As Type = Type.GetType("System.Drawing.Color" & Drw)
    Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Rows(0).Length, Rows.Length)
    For y As Integer = 0 To Rows.Length - 1
      For x As Integer = 0 To Rows(y).Length - 1
        Bmp.SetPixel(x, y, ClrTyp.GetProperty(If(Rows(y)(x) = "R"c, "Red", If(Rows(y)(x) = "B"c, "Blue", "White"))).GetValue(Nothing))
      Next
    Next
    Bmp.Save(Fil)
    Bmp.Dispose()
    Return Fil
  End Function
End Class
