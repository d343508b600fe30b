Imports Teigha
Module BlockRedefine
    ''' <summary>
    ''' Redefines block BlkNam in DatBas from the drawing file FilNam and returns True only when the
    ''' file was read and inserted; a False result leaves DatBas untouched by this function. RedAtt
    ''' rebuilds the attributes of the block's references from the new definition, and PrePos and
    ''' PreWid carry over each old attribute's position and width. The attribute rebuild needs an
    ''' open top transaction on DatBas.
    ''' </summary>
    Public Function BlockRedefine(ByRef DatBas As Teigha.DatabaseServices.Database, ByVal BlkNam As String, ByVal FilNam As String, ByVal RedAtt As Boolean,
                                  PrePos As Boolean, PreWid As Boolean) As Boolean
        Dim Flg As Boolean
        Flg = False
        If IO.File.Exists(FilNam) = True Then
            Dim IdBlk As Teigha.DatabaseServices.ObjectId
            IdBlk = Teigha.DatabaseServices.ObjectId.Null
            ' The source drawing is read into its own database, which is disposed once its
            ' contents have been inserted under BlkNam.
            Using DatBlk As New Teigha.DatabaseServices.Database(False, False)
                Try
                    DatBlk.ReadDwgFile(FilNam, IO.FileShare.Read, True, "")
                    IdBlk = DatBas.Insert(BlkNam, DatBlk, False)
                    Flg = True
                Catch ex As Exception
                    Flg = False
                End Try
            End Using
            If IdBlk.IsValid = True Then
                If RedAtt = True Then
                    Dim TrbBlk As Teigha.DatabaseServices.BlockTableRecord
                    TrbBlk = IdBlk.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                    Dim ColIds As Teigha.DatabaseServices.ObjectIdCollection
                    ' Only references that point directly at this definition are gathered, so
                    ' references nested inside other blocks are reached only through those blocks.
                    ColIds = TrbBlk.GetBlockReferenceIds(True, False)
                    For Each Id As Teigha.DatabaseServices.ObjectId In ColIds
                        Dim DizStr As Dictionary(Of String, String)
                        Dim RblVal As Teigha.DatabaseServices.BlockReference = Id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                        ' Values are read before the old attributes are erased below, because the
                        ' rebuild takes its text from this snapshot.
                        DizStr = SupGenBlockRef.GetAttributes(RblVal)
                        ' References with no attributes are left alone, even if the new definition
                        ' holds attribute definitions.
                        If RblVal.AttributeCollection.Count > 0 Then
                            Dim DiznWid As Dictionary(Of String, Double)
                            Dim DiznPos As Dictionary(Of String, Teigha.Geometry.Point3d)
                            DiznWid = New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
                            ' Both maps ignore case, so a tag matches here whatever its case. If a
                            ' tag is present in DiznWid but missing from DiznPos, its old
                            ' attribute was MText.
                            DiznPos = New Dictionary(Of String, Teigha.Geometry.Point3d)(StringComparer.OrdinalIgnoreCase)
                            For Each IdAtt As Teigha.DatabaseServices.ObjectId In RblVal.AttributeCollection
                                Dim Obje As Teigha.DatabaseServices.AttributeReference
                                Obje = IdAtt.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                                If Obje.IsMTextAttribute = True Then
                                    Dim Mtx As Teigha.DatabaseServices.MText
                                    Mtx = Obje.MTextAttribute
                                    ' A tag that repeats within one insert keeps the values of its
                                    ' last attribute. MText attributes keep only their
                                    ' width, not their position.
                                    DiznWid(Obje.Tag) = Mtx.Width
                                    DiznPos.Remove(Obje.Tag)
                                Else
                                    DiznWid(Obje.Tag) = CType(Obje, Teigha.DatabaseServices.DBText).WidthFactor
                                    DiznPos(Obje.Tag) = CType(Obje, Teigha.DatabaseServices.DBText).Position
                                End If
                                Obje.Erase()
                            Next
                            ' The definition's entities are walked in order, so the new attributes
                            ' are appended in the order their definitions appear in the block.
                            For Each IdEnt As DatabaseServices.ObjectId In TrbBlk
                                Dim Ent As Teigha.DatabaseServices.Entity
                                Ent = IdEnt.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                                If TypeOf Ent Is Teigha.DatabaseServices.AttributeDefinition = True Then
                                    Dim Def As Teigha.DatabaseServices.AttributeDefinition
                                    Def = Ent
                                    Dim AttRef As New Teigha.DatabaseServices.AttributeReference()
                                    Try
                                        AttRef.SetDatabaseDefaults(DatBas)
                                        AttRef.SetAttributeFromBlock(Def, RblVal.BlockTransform)
                                        ' The value is looked up with the upper-cased tag. When no
                                        ' value is found, the attribute keeps the definition's
                                        ' default text and gets no width or position carried over.
                                        If DizStr.ContainsKey(AttRef.Tag.ToUpper()) AndAlso Not DizStr(AttRef.Tag.ToUpper()) Is Nothing Then
                                            ' When DatBas is not the active database, it is made
                                            ' the working database for the text and alignment
                                            ' update, and the previous one is restored afterward.
                                            If Not DatBas.FingerprintGuid.Equals(SupExtDatabase.ActDbs.FingerprintGuid) Then
                                                Dim CurWkgDat As Teigha.DatabaseServices.Database = Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase
                                                Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase = DatBas
                                                AttRef.TextString = DizStr(AttRef.Tag.ToUpper())
                                                AttRef.AdjustAlignment(DatBas)
                                                Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase = CurWkgDat
                                            Else
                                                AttRef.TextString = DizStr(AttRef.Tag.ToUpper())
                                                AttRef.AdjustAlignment(DatBas)
                                            End If
                                            If PreWid = True AndAlso DiznWid.ContainsKey(AttRef.Tag) Then
                                                ' Width carries over only when the old and new
                                                ' attributes are of the same kind. For example, an
                                                ' old single-line tag with width factor 0.8 gives
                                                ' 0.8 to a new single-line attribute, while an old
                                                ' MText attribute gives nothing to a new single-line
                                                ' one.
                                                If AttRef.IsMTextAttribute = True AndAlso Not DiznPos.ContainsKey(AttRef.Tag) Then
                                                    Dim Mtx As DatabaseServices.MText
                                                    Mtx = AttRef.MTextAttribute
                                                    Mtx.Width = DiznWid(AttRef.Tag)
                                                    AttRef.MTextAttribute = Mtx
                                                ElseIf AttRef.IsMTextAttribute = False AndAlso DiznPos.ContainsKey(AttRef.Tag) Then
                                                    CType(AttRef, Teigha.DatabaseServices.DBText).WidthFactor = DiznWid(AttRef.Tag)
                                                End If
                                            End If
                                            ' The point comes only from an old single-line
                                            ' attribute and must pass SupGenPoint3d.IsValid.
                                            If PrePos = True AndAlso DiznPos.ContainsKey(AttRef.Tag) AndAlso SupGenPoint3d.IsValid(DiznPos(AttRef.Tag)) Then
                                                Dim Vet As Geometry.Vector3d
                                                ' The attribute is shifted by the vector from its
                                                ' new insertion point to the old one, rather than
                                                ' having Position set directly, so the alignment
                                                ' point moves by the same amount.
                                                Vet = CType(AttRef, Teigha.DatabaseServices.DBText).Position.GetVectorTo(DiznPos(AttRef.Tag))
                                                AttRef.TransformBy(Geometry.Matrix3d.Displacement(Vet))
                                            End If
                                        End If
                                        ' Every attribute definition yields an appended attribute,
                                        ' whether or not a value was found for it.
                                        RblVal.AttributeCollection.AppendAttribute(AttRef)
                                        DatBas.TransactionManager.TopTransaction.AddNewlyCreatedDBObject(AttRef, True)
                                        ' Fields are updated only after the attribute belongs to
                                        ' the reference and the transaction, with the reference's
                                        ' id passed as the owner.
                                        SupGenAttributeRef.FieldUpdate(AttRef, RblVal.ObjectId)
                                    Finally
                                        ' The new attribute object is disposed whether or not
                                        ' appending it succeeded.
                                        If AttRef IsNot Nothing Then
                                            AttRef.Dispose()
                                        End If
                                    End Try
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        End If
        Return Flg
    End Function
End Module
