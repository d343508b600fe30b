Option Explicit On
Option Strict On

Imports System
Imports System.Object
Imports System.ComponentModel.CollectionChangeEventArgs


''' <summary>
''' With the left mouse button pressed, receive point coordinates for document mouse move events
''' </summary>
Public Class PointMonitorEventArgs
    Inherits EventArgs

    Public Sub New()
    End Sub
End Class

''' <summary>
''' Friend: usable only within this assembly.
''' </summary>
Friend Class SelectionTextInputEventArgs
    'To monitor text input
    Public Sub New()
    End Sub
End Class

''' <summary>
''' Carries no data and derives from Object, not EventArgs.
''' </summary>
Public Class DocumentBeginCloseEventArgs
    Public Sub New()
    End Sub
End Class
