' Replaces a block definition in a drawing database with the contents of another drawing file,
' then optionally rebuilds the attributes of every reference to that block. The source file is
' read into a temporary database and inserted under the block name. When attributes are redefined,
' each reference's old attribute values, widths, positions and MText flags are recorded, the old
' attributes are erased, and new ones are created from the definition's attribute definitions. A
' top transaction must already be open on the target database.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports System.IO

Module BlockRedefine

  ''' <summary>
  ''' Ridefinisce il blocco indicato contenuto del disegno indicato.
  ''' </summary>
  ''' <param name="DatBas">Monoscopio da modificare</param>
  ''' <param name="BlkNam">Nome del blocco da ridefinire contenuto nel monoscopio</param>
  ''' <param name="FilNam">Drawing contenente la nuova definizione del blocco da inserire nel monoscopio</param>
  ''' <param name="RedAtt">se vero ridefinisce gli attributi del blocco altrimenti li lascia invariati</param>
  Function BlkRed(ByRef DatBas As Database, BlkNam As String, FilNam As String, RedAtt As Boolean, PrePos As Boolean, PreWid As Boolean) As Boolean
    ' The result is True only when the file exists and the read and insert succeed. Any failure is
    ' caught, BlkId stays Null, and no attribute work is done.
    BlkRed = False
    Dim BlkId As ObjectId
    If File.Exists(FilNam) Then
      BlkId = ObjectId.Null
      Using DatBasNew As New Database(False, False)
        Try
          DatBasNew.ReadDwgFile(FilNam, FileShare.Read, True, "")
          ' The whole source drawing becomes the definition named BlkNam, replacing any existing
          ' definition with that name.
          BlkId = DatBas.Insert(BlkNam, DatBasNew, False)
          BlkRed = True
        Catch ex As System.Exception
          BlkRed = False
        End Try
      End Using
      If BlkId.IsValid Then
        If RedAtt Then
          Dim BlkTrs As BlockTableRecord = BlkId.GetObject(OpenMode.ForWrite, False, True)
          Dim BlkRefEnu As ObjectIdCollection = BlkTrs.GetBlockReferenceIds(True, False)
          For Each BlkRefId As ObjectId In BlkRefEnu
            Dim BlkRef As BlockReference = BlkRefId.GetObject(OpenMode.ForWrite, False, True)
            ' Old values are captured here, before the loop below erases the attribute references
            ' that hold them; they are later looked up by upper-cased tag.
            Dim AttDic As Dictionary(Of String, String) = GetAttributes(BlkRef)
            If BlkRef.AttributeCollection.Count > 0 Then
              Dim PreWidDic As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
              Dim PrePosDic As New Dictionary(Of String, Point3d)(StringComparer.OrdinalIgnoreCase)
              Dim PreMtxDic As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
              For Each AttId As ObjectId In BlkRef.AttributeCollection
                Dim AttRef As AttributeReference = AttId.GetObject(OpenMode.ForWrite, False, True)
                ' MText attributes keep only their box width, while single-line attributes keep
                ' both width factor and insertion point. The flag lets the width be restored only
                ' when the new attribute is of the same kind.
                PreMtxDic(AttRef.Tag) = AttRef.IsMTextAttribute
                If AttRef.IsMTextAttribute Then
                  Dim MTxt As MText = AttRef.MTextAttribute
                  PreWidDic(AttRef.Tag) = MTxt.Width
                Else
                  PreWidDic(AttRef.Tag) = AttRef.WidthFactor
                  PrePosDic(AttRef.Tag) = AttRef.Position
                End If
                AttRef.Erase()
              Next
              For Each AtrTrsId As ObjectId In BlkTrs
                Dim Ent As Entity = AtrTrsId.GetObject(OpenMode.ForWrite, False, True)
                If TypeOf Ent Is AttributeDefinition Then
                  Dim AttDef As AttributeDefinition = Ent
                  Dim AttRef As New AttributeReference
                  Try
                    AttRef.SetDatabaseDefaults(DatBas)
                    ' The reference's transform places the new attribute where the definition puts
                    ' it within this particular reference.
                    AttRef.SetAttributeFromBlock(AttDef, BlkRef.BlockTransform)
                    ' Only tags that had a non-null previous value receive the old text and the
                    ' preserved width and position; other attributes keep the definition's
                    ' defaults.
                    If AttDic.ContainsKey(AttRef.Tag.ToUpper) AndAlso Not AttDic(AttRef.Tag.ToUpper) Is Nothing Then
                      If DatBas.FingerprintGuid.Equals(ActDbs.FingerprintGuid) Then
                        AttRef.TextString = AttDic(AttRef.Tag.ToUpper)
                        AttRef.AdjustAlignment(DatBas)
                      Else
                        ' When DatBas is not the active drawing (compared by fingerprint), it is
                        ' made the working database while the text and alignment are set, and the
                        ' previous working database is restored afterwards.
                        Dim CurDat As Database = HostApplicationServices.WorkingDatabase
                        HostApplicationServices.WorkingDatabase = DatBas
                        AttRef.TextString = AttDic(AttRef.Tag.ToUpper)
                        AttRef.AdjustAlignment(DatBas)
                        HostApplicationServices.WorkingDatabase = CurDat
                      End If
                      If PreWid AndAlso PreWidDic.ContainsKey(AttRef.Tag) AndAlso PreMtxDic(AttRef.Tag) = AttRef.IsMTextAttribute Then
                        If AttRef.IsMTextAttribute Then
                          Dim MTxt As MText = AttRef.MTextAttribute
                          MTxt.Width = PreWidDic(AttRef.Tag)
                          AttRef.MTextAttribute = MTxt
                        Else
                          AttRef.WidthFactor = PreWidDic(AttRef.Tag)
                        End If
                      End If
                      If PrePos AndAlso PrePosDic.ContainsKey(AttRef.Tag) AndAlso PrePosDic(AttRef.Tag).IsValid Then
                        ' For example, a new position of (10,5,0) and an old one of (12,5,0) give
                        ' a displacement of (2,0,0), moving the attribute back to its former
                        ' insertion point.
                        Dim Dis As Vector3d = AttRef.Position.GetVectorTo(PrePosDic(AttRef.Tag))
                        AttRef.TransformBy(Matrix3d.Displacement(Dis))
                      End If
                    End If
                    BlkRef.AttributeCollection.AppendAttribute(AttRef)
                    ' This needs an open top transaction on DatBas, which also commits the new
                    ' attribute.
                    DatBas.TransactionManager.TopTransaction.AddNewlyCreatedDBObject(AttRef, True)
                    AttRef.FieldUpdate(BlkRef.ObjectId)
                  Finally
                    AttRef?.Dispose()
                  End Try
                End If
              Next
            End If
          Next
        End If
      End If
    End If
  End Function

End Module
