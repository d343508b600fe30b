Imports Teigha.DatabaseServices

''' <summary>Attribute reference helpers of the plug-in (SupGenAttributeRef points here).</summary>
Public Module SupExtAttributeRef
  ''' <summary>
  ''' Points the attribute's fields at its block reference: a field's object id (%&lt;\_ObjId n&gt;%) that
  ''' names the reference's block definition becomes the reference's own id. Then the attribute's
  ''' field is evaluated, as an annotation's is (its extension dictionary, ACAD_FIELD, TEXT).
  ''' </summary>
  Public Sub FieldUpdate(ByVal AttRef As AttributeReference, ByVal RefOid As ObjectId)
    Dim AttTxt As String = AttRef.TextString
    If AttTxt.Contains("%<\_ObjId ") Then
      Dim BlkRef As BlockReference = RefOid.GetObject(OpenMode.ForRead)
      Dim DefStr As String = BlkRef.BlockTableRecord.ToString.Trim("("c, ")"c)
      Dim NewTxt As String = AttTxt.Replace("%<\_ObjId " & DefStr & ">%", "%<\_ObjId " & RefOid.ToString.Trim("("c, ")"c) & ">%")
      If NewTxt <> AttTxt Then
        If Not AttRef.IsWriteEnabled Then AttRef.UpgradeOpen()
        AttRef.TextString = NewTxt
      End If
    End If
    If Not AttRef.HasFields Then Exit Sub
    Dim ExtDic As DBDictionary = AttRef.ExtensionDictionary.GetObject(OpenMode.ForRead)
    Dim FldDic As DBDictionary = ExtDic.GetAt("ACAD_FIELD").GetObject(OpenMode.ForRead)
    If Not AttRef.IsWriteEnabled Then AttRef.UpgradeOpen()
    CType(FldDic.GetAt("TEXT").GetObject(OpenMode.ForWrite), Field).Evaluate()
  End Sub
End Module
