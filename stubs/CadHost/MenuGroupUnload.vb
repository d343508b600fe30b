' CAD host stand-in: a menu group unloads itself from the host's menu groups
' (TPCUI unloads the plug-in's menu, then loads it again).
Namespace Bricscad.ApplicationServices
  Partial Public Class MenuGroup
    ''' <summary>Removes the group from the host's menu groups; its menu file may then be loaded again.</summary>
    Public Sub Unload()
      CType(Application.AcadApplication, AcadApplicationObject).MenuGroups.Remove(Me)
    End Sub
  End Class
  Partial Public Class MenuGroups
    Friend Sub Remove(group As MenuGroup)
      _groups.Remove(group)
    End Sub
  End Class
End Namespace
