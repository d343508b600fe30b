' Stand-in for the CAD host's runtime namespace: the assembly attribute that names
' a class holding a plug-in's commands, which QuickKeys reads to find the commands to list.

Namespace Teigha.Runtime

  ''' <summary>Names a type of the assembly whose methods carry the plug-in's command attributes.</summary>
  <AttributeUsage(AttributeTargets.Assembly, AllowMultiple:=True)>
  Public NotInheritable Class CommandClassAttribute
    Inherits Attribute
    Public ReadOnly Property Type As Type
    Public Sub New(type As Type)
      Me.Type = type
    End Sub
  End Class

End Namespace
