' Stand-in for the CAD host (Teigha.DatabaseServices, Bricscad.ApplicationServices): proxies, the
' objects that a drawing keeps for an application that is not loaded, and the test whether an object
' is one (ObjCmdUtils.DelProxies); the FIELDDISPLAY system variable (GenMetafile.ExportWMF).
Namespace Teigha.DatabaseServices

  Partial Public MustInherit Class DBObject
    ''' <summary>True for a proxy (an object of an application that is not loaded).</summary>
    Public ReadOnly Property IsAProxy As Boolean
      Get
        Return TypeOf Me Is ProxyEntity
      End Get
    End Property
  End Class

  ''' <summary>An entity of an application that is not loaded: the drawing keeps it as it was read.</summary>
  Partial Public Class ProxyEntity
    Inherits Entity
  End Class

End Namespace

Namespace Bricscad.ApplicationServices

  Partial Public Class Document
    ' Added when a drawing opens: whether fields show on a grey background (on).
    Private ReadOnly _FielddisplayVar As Boolean = Application.AddFielddisplayVar()
  End Class

  Partial Public NotInheritable Class Application
    Friend Shared Function AddFielddisplayVar() As Boolean
      If Not _vars.ContainsKey("FIELDDISPLAY") Then _vars("FIELDDISPLAY") = CShort(1)
      Return True
    End Function
  End Class

End Namespace
