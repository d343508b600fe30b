''' <summary>The DXF group codes that the plug-in's selection filters name (AcdApp.PmtGetSelection's type values).</summary>
Public Enum Cad_OpCodes As Short
  ''' <summary>Group 0: the object's type name (LINE, LWPOLYLINE ...).</summary>
  DXF_Object_name = 0
End Enum
