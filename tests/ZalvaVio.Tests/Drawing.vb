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
End Class
