' CAD host stand-in: the host's palette set, a window that holds the plug-in's palette
' controls, one tab each; the host keeps it by its GUID, the plug-in keeps the instance.
Namespace Bricscad.Windows
  Partial Public Class PaletteSet
    Inherits System.Windows.Forms.Form
    Private ReadOnly _tabs As New System.Windows.Forms.TabControl With {.Dock = System.Windows.Forms.DockStyle.Fill}
    Public ReadOnly Property Id As Guid
    Public Property KeepFocus As Boolean
    Public Sub New(name As String, id As Guid)
      Me.Text = name
      Me.Name = name
      Me.Id = id
      Me.Controls.Add(_tabs)
    End Sub
    ''' <summary>Adds a control to the set under its own tab.</summary>
    Public Sub Add(name As String, control As System.Windows.Forms.Control)
      Dim page As New System.Windows.Forms.TabPage(name)
      control.Dock = System.Windows.Forms.DockStyle.Fill
      page.Controls.Add(control)
      _tabs.TabPages.Add(page)
    End Sub
    ''' <summary>Closing hides the set, so the plug-in's next Visible = True brings it back.</summary>
    Protected Overrides Sub OnFormClosing(e As System.Windows.Forms.FormClosingEventArgs)
      If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then e.Cancel = True : Me.Hide()
      MyBase.OnFormClosing(e)
    End Sub
  End Class
End Namespace
