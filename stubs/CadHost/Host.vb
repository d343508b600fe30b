' Stand-in's own host machinery (namespace CadHost, no part of the host's API): loads a plug-in,
' calls its IExtensionApplication, runs its <CommandMethod> commands and <LispFunction> functions
' by name from command lines, as the host does; CadRunner and the tests drive it.
Imports System.IO
Imports System.Reflection
Imports System.Globalization
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices

Namespace CadHost

  Partial Public NotInheritable Class Host
    Private Class Entry
      Public Method As MethodInfo
      Public GlobalName As String
      Public GroupName As String
    End Class
    Private Shared ReadOnly _commands As New Dictionary(Of String, Entry)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly _lisp As New Dictionary(Of String, Entry)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly _apps As New List(Of IExtensionApplication)
    Private Shared ReadOnly _instances As New Dictionary(Of Tuple(Of Type, Document), Object)
    Private Shared ReadOnly _queue As New Queue(Of String)
    Private Shared ReadOnly _loaded As New List(Of Assembly)
    Private Sub New()
    End Sub

    ''' <summary>The active drawing; a new one is made when there is none.</summary>
    Public Shared Function ActiveDocument() As Document
      If Application.DocumentManager.MdiActiveDocument Is Nothing Then Application.DocumentManager.Add("")
      Return Application.DocumentManager.MdiActiveDocument
    End Function

    ''' <summary>Loads a plug-in as the host's NETLOAD does: registers its commands and lisp functions, then calls Initialize of its extension application.</summary>
    Public Shared Function LoadExtension(path As String) As Assembly
      ActiveDocument()
      Dim asm As Assembly = Assembly.LoadFrom(IO.Path.GetFullPath(path))
      If _loaded.Contains(asm) Then Return asm
      _loaded.Add(asm)
      Dim types() As Type
      Try
        types = asm.GetTypes
      Catch ex As ReflectionTypeLoadException
        types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray
      End Try
      For Each t As Type In types
        For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
          Dim cms() As Object
          Try
            cms = m.GetCustomAttributes(GetType(CommandMethodAttribute), False)
          Catch ex As System.Exception
            Continue For
          End Try
          For Each a As CommandMethodAttribute In cms
            Dim e As New Entry With {.Method = m, .GlobalName = a.GlobalName, .GroupName = a.GroupName}
            _commands(a.GlobalName) = e
            If Not String.IsNullOrEmpty(a.GroupName) Then _commands(a.GroupName & "." & a.GlobalName) = e
          Next
          For Each a As LispFunctionAttribute In m.GetCustomAttributes(GetType(LispFunctionAttribute), False)
            _lisp(a.GlobalName) = New Entry With {.Method = m, .GlobalName = a.GlobalName}
          Next
        Next
      Next
      For Each t As Type In types
        Dim isApp As Boolean
        Try
          isApp = t.IsClass AndAlso Not t.IsAbstract AndAlso GetType(IExtensionApplication).IsAssignableFrom(t)
        Catch ex As TypeLoadException
          Continue For ' a type whose fields name an assembly that isn't here (Mono: WPF) is no extension application
        End Try
        If isApp Then
          Dim app As IExtensionApplication = CType(Activator.CreateInstance(t), IExtensionApplication)
          _apps.Add(app)
          app.Initialize()
        End If
      Next
      Return asm
    End Function

    Public Shared Function HasCommand(name As String) As Boolean
      Return _commands.ContainsKey(CleanName(name))
    End Function
    Private Shared Function CleanName(name As String) As String
      Return name.Trim.TrimStart("_"c, "."c, "'"c, "-"c)
    End Function

    ''' <summary>Runs a command by its global name (or GROUP.NAME) in the active drawing; its prompts read the next input lines.</summary>
    Public Shared Function RunCommand(name As String) As Boolean
      Dim doc As Document = ActiveDocument()
      Dim e As Entry = Nothing
      If Not _commands.TryGetValue(CleanName(name), e) Then
        If RunHostCommand(doc, name) Then Return True
        doc.Editor.WriteMessage(vbLf & "Unknown command """ & name.Trim.ToUpperInvariant & """.  Press F1 for help." & vbLf)
        Return False
      End If
      Dim gname As String = e.GlobalName.ToUpperInvariant
      doc.OnCommandWillStart(gname)
      Try
        e.Method.Invoke(Target(e.Method, doc), Nothing)
        doc.OnCommandEnded(gname)
        Return True
      Catch ex As TargetInvocationException
        Dim inner As System.Exception = If(ex.InnerException, ex)
        doc.Editor.WriteMessage(vbLf & "; error: " & inner.GetType.Name & ": " & inner.Message & vbLf)
        If Environment.GetEnvironmentVariable("CADHOST_TRACE") = "1" Then Console.Error.WriteLine(inner.ToString)
        doc.OnCommandFailed(gname)
        Return False
      Finally
        ' A command leaves no transaction open.
        While doc.Database.TransactionManager.TopTransaction IsNot Nothing
          doc.Database.TransactionManager.TopTransaction.Dispose()
        End While
      End Try
    End Function

    Private Shared Function Target(m As MethodInfo, doc As Document) As Object
      If m.IsStatic Then Return Nothing
      Dim key As Tuple(Of Type, Document) = Tuple.Create(m.DeclaringType, doc)
      Dim o As Object = Nothing
      If Not _instances.TryGetValue(key, o) Then
        o = Activator.CreateInstance(m.DeclaringType, True)
        _instances(key) = o
      End If
      Return o
    End Function

    ''' <summary>Calls a lisp function "(name arg ...)": numbers, "texts" and other words as symbols; prints the result.</summary>
    Public Shared Function RunLisp(line As String) As Object
      Dim doc As Document = ActiveDocument()
      Dim body As String = line.Trim.TrimStart("("c).TrimEnd(")"c)
      Dim toks As New List(Of String)
      For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(body, """(?:[^""\\]|\\.)*""|\S+")
        toks.Add(m.Value)
      Next
      If toks.Count = 0 Then Return Nothing
      Dim e As Entry = Nothing
      If Not _lisp.TryGetValue(toks(0), e) Then
        doc.Editor.WriteMessage(vbLf & "; error: no function definition: " & toks(0).ToUpperInvariant & vbLf)
        Return Nothing
      End If
      Dim rb As ResultBuffer = Nothing
      If toks.Count > 1 Then
        rb = New ResultBuffer
        For Each t As String In toks.Skip(1)
          Dim i As Short, d As Double
          If t.StartsWith("""") Then
            rb.Add(New TypedValue(CInt(LispDataType.Text), t.Substring(1, t.Length - 2).Replace("\""", """")))
          ElseIf Short.TryParse(t, NumberStyles.Integer, CultureInfo.InvariantCulture, i) Then
            rb.Add(New TypedValue(CInt(LispDataType.Int16), i))
          ElseIf Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
            rb.Add(New TypedValue(CInt(LispDataType.Double), d))
          Else
            rb.Add(New TypedValue(CInt(LispDataType.Text), t))
          End If
        Next
      End If
      doc.OnLispWillStart(line)
      Try
        Dim args() As Object = If(e.Method.GetParameters.Length = 0, Nothing, New Object() {rb})
        Dim r As Object = e.Method.Invoke(Target(e.Method, doc), args)
        doc.Editor.WriteMessage(vbLf & LispText(r) & vbLf)
        Return r
      Catch ex As TargetInvocationException
        doc.Editor.WriteMessage(vbLf & "; error: " & If(ex.InnerException, ex).Message & vbLf)
        Return Nothing
      Finally
        doc.OnLispEnded()
      End Try
    End Function
    Private Shared Function LispText(r As Object) As String
      If r Is Nothing Then Return "nil"
      If TypeOf r Is Boolean Then Return If(CBool(r), "T", "nil")
      If TypeOf r Is String Then Return """" & CStr(r) & """"
      If TypeOf r Is ResultBuffer Then Return "(" & String.Join(" ", CType(r, ResultBuffer).Select(Function(tv) LispText(tv.Value))) & ")"
      Return Convert.ToString(r, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Text that the plug-in sends to the command line (SendStringToExecute); run after the current command.</summary>
    Friend Shared Sub Enqueue(doc As Document, text As String)
      TypeIn(text)
    End Sub

    ''' <summary>Runs one command line: a command name or a lisp call; then what the command queued.</summary>
    Public Shared Sub Execute(line As String)
      If line.StartsWith("(") Then RunLisp(line) Else RunCommand(line)
      EnterTyped()
      While _queue.Count > 0
        Dim q As String = _queue.Dequeue
        Console.Out.WriteLine(vbLf & "Command: " & q)
        If q.StartsWith("(") Then RunLisp(q) Else RunCommand(q)
        EnterTyped()
      End While
    End Sub

    ''' <summary>The command line: reads Console.In to its end, one command per line (blank lines are skipped).</summary>
    Public Shared Sub Run()
      Do
        Console.Out.Write(vbLf & "Command: ")
        Console.Out.Flush()
        Dim line As String = Console.In.ReadLine()
        If line Is Nothing Then Console.Out.WriteLine() : Exit Do
        Console.Out.WriteLine(line)
        If line.Trim = "" Then Continue Do
        Execute(line.Trim)
      Loop
    End Sub

    ''' <summary>Calls Terminate of every loaded extension application (the host closing).</summary>
    Public Shared Sub Terminate()
      For Each app As IExtensionApplication In _apps
        app.Terminate()
      Next
      _apps.Clear()
    End Sub
  End Class

End Namespace

Namespace Teigha.Runtime
  Public Enum LispDataType As Short
    None = 5000
    [Double] = 5001
    Point2d = 5002
    Int16 = 5003
    Angle = 5004
    Text = 5005
    ObjectId = 5006
    SelectionSet = 5007
    Orientation = 5008
    Point3d = 5009
    Int32 = 5010
    Void = 5014
    ListBegin = 5016
    ListEnd = 5017
    DottedPair = 5018
    Nil = 5019
    T_atom = 5021
    Text_string = 5005
  End Enum
End Namespace

Namespace Bricscad.Runtime
  ''' <summary>The host's Bricscad.Runtime namespace, named by the plug-in's imports; its types are added as callers need them.</summary>
  Partial Friend Module RuntimeNamespace
  End Module
End Namespace
