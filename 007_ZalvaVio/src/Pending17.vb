' PENDING: placeholders until the C1-C4/C6 branches merge; the lead deletes this file
' Only the names AppCommands calls, so that it compiles in the C5 worktree meanwhile; nothing here runs a job.

Partial Public Module ObjCmdUtils
    Public Sub DeleteDups()
    End Sub
    Public Sub DelNullText()
    End Sub
    Public Sub DelProxies()
    End Sub
    Public Sub DelZeroLen()
    End Sub
    Public Sub ElevateAnno()
    End Sub
    Public Sub ExplodeLow()
    End Sub
    Public Sub Flatten()
    End Sub
End Module

Partial Public Module PolyCmdUtils
    Public Sub Project()
    End Sub
    Public Sub Slant()
    End Sub
    Public Sub Commit()
    End Sub
End Module

Public Module MesCmdUtils
    Public Sub Contour()
    End Sub
    Public Sub Edges()
    End Sub
    Public Sub ConvertFile()
    End Sub
    Public Sub ExplodeMesh()
    End Sub
    Public Sub ImportFile()
    End Sub
    Public Sub Statistics()
    End Sub
End Module

Public Module Pending17
    Public Function StlOutCapable() As Boolean
        Return False
    End Function
End Module

Public Class ObjManager
    Inherits Form
End Class

Public Class ObjPropGrid
    Inherits Form
End Class

Partial Public Class AppSettings
    Inherits Form
End Class

Partial Public Class AppAbout
    Inherits Form
End Class

Partial Public Class QuickKeys
    Inherits Form
End Class
