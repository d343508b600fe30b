' Stand-in for the CAD host's runtime namespace (Teigha.Runtime): command and lisp attributes,
' the extension-application interface, the host's exception and its error codes.

Namespace Teigha.Runtime

  <Flags>
  Public Enum CommandFlags
    Modal = 0
    Transparent = 1
    UsePickSet = 2
    Redraw = 4
    NoPerspective = 8
    NoMultiple = 16
    NoTileMode = 32
    NoPaperSpace = 64
    NoOem = 256
    Undefined = 512
    InProgress = 1024
    Defun = 2048
    NoNewStack = 65536
    NoInternalLock = 131072
    DocReadLock = 524288
    DocExclusiveLock = 1048576
    Session = 2097152
    Interruptible = 4194304
    NoHistory = 8388608
    NoUndoMarker = 16777216
    NoBlockEditor = 33554432
    NoActionRecording = 67108864
    ActionMacro = 134217728
    NoInferConstraint = 1073741824
  End Enum

  ''' <summary>Marks a method that the host runs as a typed command.</summary>
  <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
  Partial Public NotInheritable Class CommandMethodAttribute
    Inherits Attribute
    Public ReadOnly Property GroupName As String
    Public ReadOnly Property GlobalName As String
    Public ReadOnly Property LocalizedNameId As String
    Public ReadOnly Property Flags As CommandFlags
    Public ReadOnly Property HelpTopic As String
    Public ReadOnly Property HelpFileName As String
    Public Sub New(globalName As String)
      Me.New(Nothing, globalName, Nothing, CommandFlags.Modal)
    End Sub
    Public Sub New(globalName As String, flags As CommandFlags)
      Me.New(Nothing, globalName, Nothing, flags)
    End Sub
    Public Sub New(groupName As String, globalName As String, flags As CommandFlags)
      Me.New(groupName, globalName, Nothing, flags)
    End Sub
    Public Sub New(groupName As String, globalName As String, localizedNameId As String, flags As CommandFlags)
      Me.GroupName = groupName : Me.GlobalName = globalName : Me.LocalizedNameId = localizedNameId : Me.Flags = flags
    End Sub
    Public Sub New(groupName As String, globalName As String, localizedNameId As String, flags As CommandFlags, helpTopic As String)
      Me.New(groupName, globalName, localizedNameId, flags)
      Me.HelpTopic = helpTopic
    End Sub
    Public Sub New(groupName As String, globalName As String, localizedNameId As String, flags As CommandFlags, helpFileName As String, helpTopic As String)
      Me.New(groupName, globalName, localizedNameId, flags)
      Me.HelpFileName = helpFileName : Me.HelpTopic = helpTopic
    End Sub
  End Class

  ''' <summary>Marks a method that the host's lisp calls as (name ...).</summary>
  <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
  Partial Public NotInheritable Class LispFunctionAttribute
    Inherits Attribute
    Public ReadOnly Property GlobalName As String
    Public ReadOnly Property LocalizedNameId As String
    Public Sub New(globalName As String)
      Me.GlobalName = globalName
    End Sub
    Public Sub New(globalName As String, localizedNameId As String)
      Me.GlobalName = globalName : Me.LocalizedNameId = localizedNameId
    End Sub
  End Class

  ''' <summary>The class of a plug-in that the host calls when it loads and unloads it.</summary>
  Public Interface IExtensionApplication
    Sub Initialize()
    Sub Terminate()
  End Interface

  Public Enum ErrorStatus
    OK = 0
    NotImplementedYet = 3
    InvalidInput = 5
    KeyNotFound = 19
    DuplicateKey = 20
    InvalidIndex = 25
    NullObjectId = 33
    WasErased = 40
    NotOpenForWrite = 46
    OnLockedLayer = 88
    InvalidExtents = 130
    DuplicateRecordName = 152
    BadDxfSequence = 156
    NoActiveTransactions = 169
    CannotScaleNonUniformly = 186
    RegappIdNotFound = 236
    FileNotFound = 285
    NotApplicable = 402
    InvalidKey = 404
    UserBreak = 9999
  End Enum

  ''' <summary>The host's exception: carries an ErrorStatus, its message is the status name as the host shows it (eName).</summary>
  Partial Public Class Exception
    Inherits System.Exception
    Public ReadOnly Property ErrorStatus As ErrorStatus
    Public Sub New(status As ErrorStatus)
      MyBase.New("e" & status.ToString)
      ErrorStatus = status
    End Sub
    Public Sub New(status As ErrorStatus, message As String)
      MyBase.New(message)
      ErrorStatus = status
    End Sub
  End Class

End Namespace
