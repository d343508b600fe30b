#If Nanocad <= 200 Then
#If Not DotNetVr Then

Imports System.Collections.Generic
Imports System.IO
Imports Teigha.Core
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Module BlockRedefine

    ''' <summary>
    ''' Uses a block from an external file to redefine an existing block in the database.
    ''' The attributes of the existing block references can be rebuilt from the new definition, keeping their values.
    ''' The position and the width of the attribute strings in the block references being redefined can be preserved.
    ''' </summary>
    ''' <param name="DatBas">The working database to which are performed the operations</param>
    ''' <param name="BlkNam">The name of the block present in the current drawing ready for redefinition</param>
    ''' <param name="FilNam">The path and file name of the redefining block to be imported</param>
    ''' <param name="RedAtt">The flag to indicate if the attributes of the block references of the redefined block table record are to be rebuilt</param>
    ''' <param name="PrePos">Flag indicating if the attributes should be preserved at the same position when the attributes are redefined</param>
    ''' <param name="PreWid">Flag indicating if the attributes maintain the same width after the block has been redefined</param>
    ''' <returns>True if the block was inserted into the target database</returns>
    Public Function RedefineBlock(ByRef DatBas As Database, ByVal BlkNam As String, ByVal FilNam As String, ByVal RedAtt As Boolean, ByVal PrePos As Boolean, ByVal PreWid As Boolean) As Boolean
        Dim blnRet = False
        If Not File.Exists(FilNam) Then GoTo E0
        Dim wrk As ObjectId = ObjectId.Null
        Using dbRef As New Database(False, False)
            Try
                dbRef.ReadDwgFile(FilNam, FileShare.Read, True, "")
                ' Inserts the whole external drawing as the block named BlkNam, replacing its
                ' current definition, and returns that block's record.
                wrk = DatBas.Insert(BlkNam, dbRef, False)
                blnRet = True
            Catch ex As System.Exception
                blnRet = False
            End Try
        End Using
        ' If the file could not be read or inserted, the id stays null and the drawing keeps its
        ' old definition.
        If Not wrk.IsValid Then GoTo E0
        'Handles operations when the block reference of the current block is redefined.
        If Not RedAtt Then GoTo E0
        ' GetObject here and AddNewlyCreatedDBObject below need a transaction the caller has
        ' already started on DatBas.
        Dim blkTbl As BlockTableRecord = wrk.GetObject(OpenMode.ForWrite)
        Dim blkRefIds As ObjectIdCollection = blkTbl.GetBlockReferenceIds(True, False)
        For Each blkRefId As ObjectId In blkRefIds
            Dim blkref As BlockReference = blkRefId.GetObject(OpenMode.ForWrite)
            ' The values must be read before the old attributes are erased. Lookups below use the
            ' upper-case tag.
            Dim dict As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(blkref)
            ' References without attributes are left as they are and get none from the new
            ' definition.
            If blkref.AttributeCollection.Count <= 0 Then Continue For
            Dim sizes As Dictionary(Of String, Double) = New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
            Dim postn As Dictionary(Of String, Point3d) = New Dictionary(Of String, Point3d)(StringComparer.OrdinalIgnoreCase)
            Dim mtxts As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
            For Each attId As ObjectId In blkref.AttributeCollection
                Dim attRef As AttributeReference = attId.GetObject(OpenMode.ForWrite)
                mtxts(attRef.Tag) = attRef.IsMTextAttribute
                ' MText attributes keep their box width but no position, so PrePos never moves
                ' them.
                If attRef.IsMTextAttribute Then
                    Dim mtxt = attRef.MTextAttribute
                    sizes(attRef.Tag) = mtxt.Width
                Else
                    sizes(attRef.Tag) = attRef.WidthFactor
                    postn(attRef.Tag) = attRef.Position
                End If
                attRef.Erase()
            Next
            For Each id As ObjectId In blkTbl
                Dim dbObj As Entity = id.GetObject(OpenMode.ForWrite)
                If Not TypeOf dbObj Is AttributeDefinition Then Continue For
                Dim attDef As AttributeDefinition = dbObj
                Using attRef As New AttributeReference()
                    attRef.SetDatabaseDefaults(DatBas)
                    ' BlockTransform places the new attribute using the reference's insertion
                    ' point, rotation and scale.
                    attRef.SetAttributeFromBlock(attDef, blkref.BlockTransform)
                    ' Only tags the old reference had get their value, width and position back.
                    ' New tags keep the definition defaults.
                    If dict.ContainsKey(attRef.Tag.ToUpper) AndAlso dict(attRef.Tag.ToUpper) IsNot Nothing Then
                        ' AdjustAlignment works against the working database, so it is switched to
                        ' DatBas for a drawing that is not the active one.
                        If Not DatBas.FingerprintGuid.Equals(SupExtDatabase.ActDbs.FingerprintGuid) Then
                            Dim bakDb = HostApplicationServices.WorkingDatabase
                            HostApplicationServices.WorkingDatabase = DatBas
                            attRef.TextString = dict(attRef.Tag.ToUpper)
                            attRef.AdjustAlignment(DatBas)
                            HostApplicationServices.WorkingDatabase = bakDb
                        Else
                            attRef.TextString = dict(attRef.Tag.ToUpper)
                            attRef.AdjustAlignment(DatBas)
                        End If
                        If PreWid AndAlso sizes.ContainsKey(attRef.Tag) AndAlso mtxts(attRef.Tag) = attRef.IsMTextAttribute Then
                            If attRef.IsMTextAttribute Then
                                Dim mtxt = attRef.MTextAttribute
                                mtxt.Width = sizes(attRef.Tag)
                                attRef.MTextAttribute = mtxt
                            Else
                                attRef.WidthFactor = sizes(attRef.Tag)
                            End If
                        End If
                        If PrePos AndAlso postn.ContainsKey(attRef.Tag) AndAlso SupExtPoint3d.IsValid(postn(attRef.Tag)) Then
                            ' Example: new position (5,0,0), old (3,2,0): displacement (-2,2,0).
                            Dim v As Vector3d = attRef.Position.GetVectorTo(postn(attRef.Tag))
                            attRef.TransformBy(Matrix3d.Displacement(v))
                        End If
                    End If
                    blkref.AttributeCollection.AppendAttribute(attRef)
                    DatBas.TransactionManager.TopTransaction.AddNewlyCreatedDBObject(attRef, True)
                    SupExtAttributeRef.FieldUpdate(attRef, blkref.ObjectId)
                End Using
            Next
        Next
' True whenever the insertion succeeded, whether or not attributes were rebuilt.
E0: Return blnRet
    End Function

End Module
#End If
#End If
