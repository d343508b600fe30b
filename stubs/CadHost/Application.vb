' Stand-in for the CAD host's application layer (Bricscad.ApplicationServices): Application with
' its system variables and dialogs, the document manager, documents, their locks and events.
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Bricscad.EditorInput

Namespace Bricscad.ApplicationServices

  Partial Public Class CommandEventArgs
    Inherits EventArgs
    Public ReadOnly Property GlobalCommandName As String
    Public Sub New(globalCommandName As String)
      Me.GlobalCommandName = globalCommandName
    End Sub
  End Class
  Public Delegate Sub CommandEventHandler(sender As Object, e As CommandEventArgs)

  Partial Public Class LispWillStartEventArgs
    Inherits EventArgs
    Public ReadOnly Property FirstLine As String
    Public Sub New(firstLine As String)
      Me.FirstLine = firstLine
    End Sub
  End Class
  Public Delegate Sub LispWillStartEventHandler(sender As Object, e As LispWillStartEventArgs)

  Partial Public Class DocumentCollectionEventArgs
    Inherits EventArgs
    Public ReadOnly Property Document As Document
    Public Sub New(doc As Document)
      Document = doc
    End Sub
  End Class
  Public Delegate Sub DocumentCollectionEventHandler(sender As Object, e As DocumentCollectionEventArgs)

  Partial Public Class DocumentBeginCloseEventArgs
    Inherits EventArgs
    Friend Vetoed As Boolean
    Public Sub Veto()
      Vetoed = True
    End Sub
  End Class
  Public Delegate Sub DocumentBeginCloseEventHandler(sender As Object, e As DocumentBeginCloseEventArgs)

  Public Enum DocumentLockMode
    NotLocked = 0
    Write = 4
    ProtectedAutoWrite = 20
    Read = 32
    AutoWrite = 8
    ExclusiveWrite = 64
  End Enum

  Partial Public Class DocumentLock
    Implements IDisposable
    Private ReadOnly _doc As Document
    Friend Sub New(doc As Document)
      _doc = doc
      _doc.LockCount += 1
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
      If _doc.LockCount > 0 Then _doc.LockCount -= 1
    End Sub
  End Class

  ''' <summary>An open drawing: its database, its editor (the command line) and its command events.</summary>
  Partial Public Class Document
    Implements IDisposable
    Public ReadOnly Property Database As Database
    Public ReadOnly Property Editor As Editor
    Friend LockCount As Integer
    Friend _name As String
    Friend Pickfirst As New List(Of ObjectId)
    Public Event CommandWillStart As CommandEventHandler
    Public Event CommandEnded As CommandEventHandler
    Public Event CommandCancelled As CommandEventHandler
    Public Event CommandFailed As CommandEventHandler
    Public Event LispWillStart As LispWillStartEventHandler
    Public Event LispEnded As EventHandler
    Public Event LispCancelled As EventHandler
    Public Event BeginDocumentClose As DocumentBeginCloseEventHandler
    Friend Sub New(db As Database, name As String)
      Database = db : _name = name
      Editor = New Editor(Me)
    End Sub
    ''' <summary>The drawing's file name; an unsaved drawing has a name of its own and no folder.</summary>
    Public ReadOnly Property Name As String
      Get
        Return _name
      End Get
    End Property
    Public ReadOnly Property IsNamedDrawing As Boolean
      Get
        Return IO.Path.IsPathRooted(_name)
      End Get
    End Property
    Public ReadOnly Property TransactionManager As TransactionManager
      Get
        Return Database.TransactionManager
      End Get
    End Property
    Public ReadOnly Property IsActive As Boolean
      Get
        Return Application.DocumentManager.MdiActiveDocument Is Me
      End Get
    End Property
    Public Function LockDocument() As DocumentLock
      Return New DocumentLock(Me)
    End Function
    Public Function LockDocument(mode As DocumentLockMode, globalCommandName As String, localCommandName As String, promptIfFails As Boolean) As DocumentLock
      ' The mode, both command names and promptIfFails are all ignored in this stub, which takes
      ' the same counted lock as the overload above, unlike the host, which locks the document in
      ' the mode asked for.
      Return New DocumentLock(Me)
    End Function
    ''' <summary>Queues text for the command line; the host runs it when the running command is done.</summary>
    Public Sub SendStringToExecute(command As String, activate As Boolean, wrapUpInactiveDoc As Boolean, echoCommand As Boolean)
      ' In this stub, activate, wrapUpInactiveDoc and echoCommand are ignored, and only the
      ' document and the text are queued, whereas the host uses echoCommand to decide whether the
      ' text is echoed on the command line.
      CadHost.Host.Enqueue(Me, command)
    End Sub
    Friend Sub OnCommandWillStart(name As String)
      RaiseEvent CommandWillStart(Me, New CommandEventArgs(name))
    End Sub
    Friend Sub OnCommandEnded(name As String)
      RaiseEvent CommandEnded(Me, New CommandEventArgs(name))
    End Sub
    Friend Sub OnCommandCancelled(name As String)
      RaiseEvent CommandCancelled(Me, New CommandEventArgs(name))
    End Sub
    Friend Sub OnCommandFailed(name As String)
      RaiseEvent CommandFailed(Me, New CommandEventArgs(name))
    End Sub
    Friend Sub OnLispWillStart(firstLine As String)
      RaiseEvent LispWillStart(Me, New LispWillStartEventArgs(firstLine))
    End Sub
    Friend Sub OnLispEnded()
      RaiseEvent LispEnded(Me, EventArgs.Empty)
    End Sub
    Friend Function OnBeginClose() As Boolean
      Dim e As New DocumentBeginCloseEventArgs
      RaiseEvent BeginDocumentClose(Me, e)
      Return Not e.Vetoed
    End Function
    Public Sub CloseAndSave(fileName As String)
      Database.SaveAs(fileName, DwgVersion.Current)
      Application.DocumentManager.Close(Me)
    End Sub
    Public Sub CloseAndDiscard()
      Application.DocumentManager.Close(Me)
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

  ''' <summary>The open drawings and which one is active.</summary>
  Partial Public Class DocumentCollection
    Implements IEnumerable
    Private ReadOnly _docs As New List(Of Document)
    Private _active As Document
    Private _count As Integer
    Public Event DocumentCreated As DocumentCollectionEventHandler
    Public Event DocumentActivated As DocumentCollectionEventHandler
    Public Event DocumentBecameCurrent As DocumentCollectionEventHandler
    Public Event DocumentToBeDestroyed As DocumentCollectionEventHandler
    Public Event DocumentDestroyed As EventHandler
    Public Property MdiActiveDocument As Document
      Get
        Return _active
      End Get
      Set(value As Document)
        If value Is _active Then Return
        If value IsNot Nothing AndAlso Not _docs.Contains(value) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        _active = value
        LayoutManager.WorkingDatabase = value?.Database
        RaiseEvent DocumentBecameCurrent(Me, New DocumentCollectionEventArgs(value))
        RaiseEvent DocumentActivated(Me, New DocumentCollectionEventArgs(value))
      End Set
    End Property
    Public ReadOnly Property CurrentDocument As Document
      Get
        Return _active
      End Get
    End Property
    Public ReadOnly Property Count As Integer
      Get
        Return _docs.Count
      End Get
    End Property
    Private Function Join(db As Database, name As String) As Document
      Dim d As New Document(db, name)
      _docs.Add(d)
      MdiActiveDocument = d
      RaiseEvent DocumentCreated(Me, New DocumentCollectionEventArgs(d))
      Return d
    End Function
    ''' <summary>A new drawing, from a template drawing of the stand-in when one is named and found.</summary>
    Public Function Add(templateFileName As String) As Document
      Dim db As Database
      If Not String.IsNullOrEmpty(templateFileName) AndAlso IO.File.Exists(templateFileName) Then
        db = New Database(False, True)
        db.ReadDwgFile(templateFileName, IO.FileShare.Read, True, "")
        db.Filename = ""
      Else
        db = New Database(True, False)
      End If
      _count += 1
      Return Join(db, "Drawing" & _count & ".dwg")
    End Function
    Public Function Open(fileName As String) As Document
      Return Open(fileName, False, "")
    End Function
    Public Function Open(fileName As String, forReadOnly As Boolean) As Document
      Return Open(fileName, forReadOnly, "")
    End Function
    Public Function Open(fileName As String, forReadOnly As Boolean, password As String) As Document
      Dim full As String = IO.Path.GetFullPath(fileName)
      Dim db As New Database(False, True)
      db.ReadDwgFile(full, IO.FileShare.Read, True, password)
      Return Join(db, full)
    End Function
    Friend Sub Close(doc As Document)
      If Not doc.OnBeginClose() Then Return
      RaiseEvent DocumentToBeDestroyed(Me, New DocumentCollectionEventArgs(doc))
      _docs.Remove(doc)
      If _active Is doc Then MdiActiveDocument = _docs.LastOrDefault
      RaiseEvent DocumentDestroyed(Me, EventArgs.Empty)
    End Sub
    Public Function GetDocument(db As Database) As Document
      Return _docs.FirstOrDefault(Function(d) d.Database Is db)
    End Function
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _docs.ToList.GetEnumerator
    End Function
  End Class

  ''' <summary>The host's menu groups, as its automation object shows them (Application.AcadApplication.MenuGroups).</summary>
  Partial Public Class MenuGroup
    Public ReadOnly Property Name As String
    Public ReadOnly Property MenuFileName As String
    Friend Sub New(name As String, file As String)
      Me.Name = name : MenuFileName = file
    End Sub
  End Class
  Partial Public Class MenuGroups
    Implements IEnumerable
    Private ReadOnly _groups As New List(Of MenuGroup)
    Public ReadOnly Property Count As Integer
      Get
        Return _groups.Count
      End Get
    End Property
    Public Function Item(index As Object) As MenuGroup
      If TypeOf index Is String Then Return _groups.First(Function(g) String.Equals(g.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
      Return _groups(CInt(index))
    End Function
    ''' <summary>Loads a menu file: the group takes the file's name; a missing file is reported on the command line.</summary>
    Public Function Load(menuFileName As String, Optional baseMenu As Object = Nothing) As MenuGroup
      If Not IO.File.Exists(menuFileName) Then
        Console.Out.WriteLine()
        Console.Out.WriteLine("Unable to load menu file: " & menuFileName)
        Return Nothing
      End If
      Dim name As String = IO.Path.GetFileNameWithoutExtension(menuFileName)
      If _groups.Any(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase)) Then Throw New InvalidOperationException("Menu group already loaded: " & name)
      Dim g As New MenuGroup(name, menuFileName)
      _groups.Add(g)
      Return g
    End Function
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _groups.ToList.GetEnumerator
    End Function
  End Class
  Partial Public Class AcadApplicationObject
    Public ReadOnly Property MenuGroups As New MenuGroups
  End Class

  ''' <summary>The host application: documents, system variables, dialogs.</summary>
  Partial Public NotInheritable Class Application
    Private Shared ReadOnly _docs As New DocumentCollection
    Private Shared ReadOnly _acad As New AcadApplicationObject
    ''' <summary>Session-wide system variables; those kept in the drawing are read from the active database.</summary>
    Private Shared ReadOnly _vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
      {"CTABLESTYLE", "Standard"},
      {"MYDOCUMENTSPREFIX", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & IO.Path.DirectorySeparatorChar},
      {"LOGINNAME", Environment.UserName}, {"VIEWTWIST", 0.0}, {"LAYOUTREGENCTL", CShort(2)}, {"CMDECHO", CShort(1)},
      {"FILEDIA", CShort(1)}, {"OSMODE", CShort(4133)}, {"ORTHOMODE", CShort(0)}, {"PICKFIRST", CShort(1)}, {"DELOBJ", CShort(1)}, {"GRIDUNIT", New Teigha.Geometry.Point2d(0.5, 0.5)}, {"PICKSTYLE", CShort(1)},
      {"PRODUCT", "CadHost"}, {"PLATFORM", "Stand-in " & Environment.OSVersion.ToString}, {"ACADVER", "23.0"},
      {"DWGPREFIX", ""}, {"SRCHPATH", ""}, {"DWGNAME", ""}, {"DWGTITLED", CShort(0)}, {"USERI1", CShort(0)}, {"USERR1", 0.0}, {"USERS1", ""}, {"FILLETRAD", 0.0}}
    Private Sub New()
    End Sub
    Public Shared ReadOnly Property DocumentManager As DocumentCollection
      Get
        Return _docs
      End Get
    End Property
    ''' <summary>The host's automation object (late-bound by callers).</summary>
    Public Shared ReadOnly Property AcadApplication As Object
      Get
        Return _acad
      End Get
    End Property
    ''' <summary>The host's main window; the stand-in has none on screen, so it is the primary screen's working area.</summary>
    Public Shared ReadOnly Property MainWindow As Bricscad.Windows.Window
      Get
        Return New Bricscad.Windows.Window(Screen.PrimaryScreen.WorkingArea)
      End Get
    End Property
    Public Shared Function GetSystemVariable(name As String) As Object
      Dim doc As Document = _docs.MdiActiveDocument
      Dim db As Database = doc?.Database
      Select Case name.ToUpperInvariant
        Case "CTAB"
          If db IsNot Nothing Then Return LayoutManager.Current.CurrentLayout
        Case "TILEMODE"
          If db IsNot Nothing Then Return CShort(If(db.TileMode, 1, 0))
        Case "CLAYER"
          If db IsNot Nothing Then Return CType(db.RawObject(db.Clayer), LayerTableRecord).Name
        Case "INSUNITS"
          If db IsNot Nothing Then Return CShort(db.Insunits)
        Case "DWGNAME"
          If doc IsNot Nothing Then Return IO.Path.GetFileName(doc.Name)
        Case "DWGPREFIX"
          If doc IsNot Nothing AndAlso doc.IsNamedDrawing Then Return IO.Path.GetDirectoryName(doc.Name) & IO.Path.DirectorySeparatorChar
        Case "DWGTITLED"
          If doc IsNot Nothing Then Return CShort(If(doc.IsNamedDrawing, 1, 0))
        Case "EXTMIN"
          If db IsNot Nothing Then db.UpdateExt(True) : Return db.Extmin
        Case "EXTMAX"
          If db IsNot Nothing Then db.UpdateExt(True) : Return db.Extmax
        Case "CVPORT"
          ' The stand-in shows one view: model space's tiled viewport is number 2, paper space is 1.
          If db IsNot Nothing Then Return CShort(If(db.TileMode, 2, 1))
      End Select
      If Not _vars.ContainsKey(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Return _vars(name)
    End Function
    ''' <summary>Sets a variable; a name the host doesn't know throws eInvalidInput.</summary>
    Public Shared Sub SetSystemVariable(name As String, value As Object)
      Dim db As Database = _docs.MdiActiveDocument?.Database
      Select Case name.ToUpperInvariant
        Case "CTAB"
          LayoutManager.Current.CurrentLayout = CStr(value) : Return
        Case "TILEMODE"
          db.TileMode = CInt(value) <> 0 : Return
        Case "CLAYER"
          db.Clayer = CType(db.RawObject(db.LayerTableId), LayerTable)(CStr(value)) : Return
        Case "INSUNITS"
          db.Insunits = CInt(value) : Return
        Case "DWGNAME", "DWGPREFIX", "DWGTITLED", "LOGINNAME", "PRODUCT", "PLATFORM", "ACADVER"
          Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable)
      End Select
      If Not _vars.ContainsKey(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Dim old As Object = _vars(name)
      _vars(name) = If(old Is Nothing, value, Convert.ChangeType(value, old.GetType, Globalization.CultureInfo.InvariantCulture))
      OnSystemVariableChanged(name)
    End Sub
    Public Shared Function ShowModalDialog(form As Form) As DialogResult
      Return form.ShowDialog()
    End Function
    Public Shared Function ShowModalDialog(owner As IWin32Window, form As Form) As DialogResult
      Return form.ShowDialog(owner)
    End Function
    Public Shared Function ShowModalDialog(owner As IWin32Window, form As Form, persist As Boolean) As DialogResult
      ' persist is ignored in this stub, unlike the host, which with persist set keeps the
      ' dialog's size and position from one showing to the next.
      Return form.ShowDialog(owner)
    End Function
    Public Shared Sub ShowModelessDialog(form As Form)
      form.Show()
    End Sub
    Public Shared Sub ShowAlertDialog(message As String)
      ' In this stub the message goes to standard output after a blank line, while the host shows
      ' it in a modal alert box that waits for the user.
      Console.Out.WriteLine()
      Console.Out.WriteLine(message)
    End Sub
  End Class

End Namespace

Namespace Bricscad.Windows
  Partial Public Class Window
    Private ReadOnly _rect As System.Drawing.Rectangle
    Friend Sub New(rect As System.Drawing.Rectangle)
      _rect = rect
    End Sub
    Public Function GetLocation() As System.Drawing.Point
      Return _rect.Location
    End Function
    Public Function GetSize() As System.Drawing.Size
      Return _rect.Size
    End Function
  End Class
End Namespace

Namespace Teigha.DatabaseServices
  ''' <summary>The host's services: its registry key and the working database.</summary>
  Partial Public Class HostApplicationServices
    Private Shared ReadOnly _current As New HostApplicationServices
    Public Shared ReadOnly Property Current As HostApplicationServices
      Get
        Return _current
      End Get
    End Property
    Private Shared _working As Database
    ''' <summary>The active drawing's database, unless another has been made the working one.</summary>
    ''' <summary>The active document's drawing, unless another was made the working one.</summary>
    Public Shared Property WorkingDatabase As Database
      Get
        Return If(_working, Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument?.Database)
      End Get
      Set(value As Database)
        _working = If(value Is Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument?.Database, Nothing, value)
      End Set
    End Property
    ''' <summary>The stand-in host's own key below HKEY_CURRENT_USER.</summary>
    Public ReadOnly Property UserRegistryProductRootKey As String
      Get
        Return "Software\CadHost\CadHost\V23x" & (IntPtr.Size * 8) & "\en_US"
      End Get
    End Property
  End Class
End Namespace
