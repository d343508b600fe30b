' Compares two drawing files chosen by the user and lists their differences in the results grid
' ResGrd, one row per finding made of a category, an item, an old value, a new value and a remark.
' Accept_Click opens both files as side databases and walks each checked category in a fixed
' order: registered application names, blocks, dimension styles, groups, layers, layouts,
' linetypes, plot settings, text styles, UCSs, views, header variables and layout entities. For
' each category it adds a row for every missing, added or differing entry. For entities it also
' tags the ones that were removed, added, changed or changed type, then clones them into
' same-named layouts of the active drawing and recolors them so the differences show there. CatLst
' filters the grid by category afterwards, the toolbar handlers pass the grid to export helpers,
' and the checkbox choices are read from the registry on load and written back on close.
Imports System.IO
Imports System.Reflection
Imports DotNetSupp
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Dialog holding the two file boxes, the thirteen category checkboxes, the results grid ResGrd and
''' the category filter CatLst; all of the comparison work happens inside the Accept button handler.
''' </summary>
Public Class DwgCompDetail

    ''' <summary>
    ''' Key shared by the registry reads and writes for the checkbox states and by the help call, so
    ''' changing it leaves earlier stored settings unread and changes the help topic requested.
    ''' </summary>
    Private ObjKey As String = "DwgCmpDet"

    ''' <summary>
    ''' Runs the whole comparison in one pass on the UI thread. It checks the paths, prepares the
    ''' active drawing's layouts, opens both files into side databases with one read transaction
    ''' each, runs every checked category and finally removes the placeholder layout and
    ''' regenerates. Each category first reports old-side names missing from the new file, then
    ''' new-side names absent from the old file, so a renamed entry shows up as one Not Found row
    ''' plus one Added row.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        ' Entity counts of the old and new copy of a block; both are reset to zero for each block
        ' pair before counting.
        Dim LytCnt1 As Integer
        Dim LytCnt2 As Integer

        ' File names are compared upper-cased, so the same path typed in different case is
        ' refused. For example, C:\A.dwg and c:\a.dwg both become C:\A.DWG and produce the
        ' same-file message.
        If Not Me.OldFil.Text.ToUpper = Me.NewFil.Text.ToUpper Then
            ' Both files must exist before anything is opened; otherwise only the not-found
            ' message in the Else branch is shown and the grid keeps its earlier rows.
            If File.Exists(Me.OldFil.Text) AndAlso File.Exists(Me.NewFil.Text) Then
                ' The button is turned off, grid layout is suspended and the wait cursor is shown
                ' before the long run; the cursor and grid layout are restored at the end of this
                ' branch.
                Me.Accept.Enabled = False
                ResGrd.SuspendLayout

                Cursor = Cursors.WaitCursor
                GenSystem.DoEvents

                ' Short transaction on the active drawing that prepares its layouts before any
                ' comparison. Layout2 is deleted and Layout1 is renamed to the placeholder name
                ' '.', which the cleanup after the comparison deletes again when enough layouts
                ' remain.
                Using TraAct = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                    ' Check for left over layouts
                    If SupExtEditor.LayoutList(SupExtEditor.ActEdt).Contains("Layout2") Then SupExtEditor.LayoutDelete(SupExtEditor.ActEdt, "Layout2")
                    ' Renaming rather than deleting keeps Layout1's content under '.', while the
                    ' name Layout1 becomes free for a layout that LayoutManager may create later
                    ' when a highlight copy targets that name.
                    If SupExtEditor.LayoutList(SupExtEditor.ActEdt).Contains("Layout1") Then SupExtEditor.LayoutRename(SupExtEditor.ActEdt, "Layout1", ".")
                    TraAct.Commit()

                End Using

                ' Database(False, True) builds a database without default content and not tied to
                ' any open document, and ReadDwgFile then fills it from disk. FileShare.ReadWrite
                ' lets a file that another process holds open still be read, and the empty string
                ' is the password argument. Both databases stay open to the end of this block,
                ' which also covers the highlighting step that clones from them.
                Using DbsOld As New Database(False, True), DbsNew As New Database(False, True)
                    DbsOld.ReadDwgFile(Me.OldFil.Text, IO.FileShare.ReadWrite, False, "")
                    DbsNew.ReadDwgFile(Me.NewFil.Text, IO.FileShare.ReadWrite, False, "")
                    ' One transaction per side database. Every record below is opened ForRead
                    ' through the transaction of the database that owns it, and neither
                    ' transaction is committed, so neither file is written.
                    Using TraOld = DbsOld.TransactionManager.StartTransaction, TraNew = DbsNew.TransactionManager.StartTransaction

                        If Me.ChkAid.Checked Then
                            ' Begin Regapp Processing
                            Using RecOld As RegAppTable = TraOld.GetObject(DbsOld.RegAppTableId, OpenMode.ForRead), RecNew As RegAppTable = TraNew.GetObject(DbsNew.RegAppTableId, OpenMode.ForRead)
                                ' Pattern used by every name-only table here: each old record
                                ' whose name the new table lacks gives a Not Found row with the
                                ' name in the old-value slot. Then each new record missing from
                                ' the old table gives an Added row with the name in the new-value
                                ' slot. For example, old {ACAD, X} against new {ACAD, Y} gives X
                                ' Not Found and Y Added, and nothing for ACAD.
                                For Each IdtOld As ObjectId In RecOld

                                    Using RecTmp As RegAppTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead)
                                        If Not RecNew.Has(RecTmp.Name) Then
                                            Me.ResGrd.Rows.Add("AppIds", "", RecTmp.Name, "", "Not Found")
                                        End If
                                    End Using
                                Next
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As RegAppTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If Not RecOld.Has(RecTmp.Name) Then
                                            Me.ResGrd.Rows.Add("AppIds", "", "", RecTmp.Name, "Added")
                                        End If
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Block Processing
                        If Me.ChkBlk.Checked Then
                            ' Block records are matched by name. The old-side loop then compares
                            ' the entity count, origin and description of each matched pair.
                            Using RecOld As BlockTable = TraOld.GetObject(DbsOld.BlockTableId, OpenMode.ForRead, False), RecNew As BlockTable = TraNew.GetObject(DbsNew.BlockTableId, OpenMode.ForRead, False)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As BlockTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead, False)
                                        ' Names starting with * (such as *Model_Space,
                                        ' *Paper_Space and anonymous blocks) and blocks that come
                                        ' from external references are left out of the old-side
                                        ' check.
                                        If Not RecTmp.Name.StartsWith("*") AndAlso Not RecTmp.IsFromExternalReference Then
                                            If Not RecNew.Has(RecTmp.Name) Then
                                                Me.ResGrd.Rows.Add("Blocks", "", RecTmp.Name, "", "Not Found")
                                            Else
                                                Using RecTst As BlockTableRecord = TraNew.GetObject(RecNew(RecTmp.Name), OpenMode.ForRead, False)
                                                    ' Entities are counted by enumerating each record's
                                                    ' ObjectIds, and only the totals are compared. A
                                                    ' block where one line was swapped for one circle
                                                    ' keeps the same count and yields no row.
                                                    LytCnt1 = 0
                                                    For Each Ent1 As ObjectId In RecTmp
                                                        LytCnt1 += 1
                                                    Next
                                                    LytCnt2 = 0
                                                    For Each Ent2 As ObjectId In RecTst
                                                        LytCnt2 += 1
                                                    Next
                                                    ' The row carries the block name as the item and the
                                                    ' two counts as the old and new values, for example
                                                    ' 12 and 14.
                                                    If LytCnt1 <> LytCnt2 Then Me.ResGrd.Rows.Add("Blocks", RecTmp.Name, LytCnt1.ToString, LytCnt2.ToString, "Object Count Varies")

                                                    ' Origins are compared as Point3d values, and their
                                                    ' ToString text goes into the row.
                                                    If RecTmp.Origin <> RecTst.Origin Then Me.ResGrd.Rows.Add("Blocks", RecTmp.Name, RecTmp.Origin.ToString, RecTst.Origin.ToString, "Origin Varies")
                                                    ' Descriptions are compared upper-cased, so 'Door'
                                                    ' against 'DOOR' gives no row; when they do differ,
                                                    ' the row shows both texts in their original case.
                                                    If RecTmp.Comments.ToUpper <> RecTst.Comments.ToUpper Then Me.ResGrd.Rows.Add("Blocks", RecTmp.Name, RecTmp.Comments, RecTst.Comments, "Description Varies")

                                                End Using
                                            End If
                                        End If
                                    End Using
                                Next
                                ' Only names missing from the old table are reported here; matched
                                ' pairs were already compared in the old-side loop.
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As BlockTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead, False)
                                        If Not RecTmp.Name.StartsWith("*") AndAlso Not RecOld.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("Blocks", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin DimStyle Processing
                        If Me.ChkDim.Checked Then
                            ' Dimension styles are compared by name only, so a style present in
                            ' both files with different settings gives no row.
                            Using RecOld As DimStyleTable = TraOld.GetObject(DbsOld.DimStyleTableId, OpenMode.ForRead), RecNew As DimStyleTable = TraNew.GetObject(DbsNew.DimStyleTableId, OpenMode.ForRead)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As DimStyleTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead)
                                        If Not RecNew.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("DimStyles", "", RecTmp.Name, "", "Not Found")
                                    End Using
                                Next
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As DimStyleTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If Not RecOld.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("DimStyles", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Group Processing
                        If Me.ChkGrp.Checked Then
                            ' Groups live in the dictionary at GroupDictionaryId rather than in a
                            ' symbol table. Entries are therefore enumerated as DictionaryEntry,
                            ' whose Value is the group's ObjectId, and presence on the other side
                            ' is tested with Contains on the group name.
                            Using RecOld As DBDictionary = TraOld.GetObject(DbsOld.GroupDictionaryId, OpenMode.ForRead), RecNew As DBDictionary = TraNew.GetObject(DbsNew.GroupDictionaryId, OpenMode.ForRead)
                                For Each IdtOld As DictionaryEntry In RecOld
                                    Using RecTmp As Group = TraOld.GetObject(IdtOld.Value, OpenMode.ForRead)
                                        If Not RecNew.Contains(RecTmp.Name) Then
                                            Me.ResGrd.Rows.Add("Groups", "", RecTmp.Name, "", "Not Found")
                                        Else
                                            Using RecTst As Group = TraNew.GetObject(RecNew(RecTmp.Name), OpenMode.ForRead)
                                                ' Only membership size is compared, so a group whose
                                                ' members were swapped one for one keeps the same
                                                ' NumEntities and gives no row.
                                                If RecTmp.NumEntities <> RecTst.NumEntities Then Me.ResGrd.Rows.Add("Groups", "", RecTmp.Name, "", "Entity Count Varies")
                                            End Using
                                        End If
                                    End Using
                                Next
                                For Each IdtNew As DictionaryEntry In RecNew
                                    Using RecTmp As Group = TraNew.GetObject(IdtNew.Value, OpenMode.ForRead)
                                        If Not RecOld.Contains(RecTmp.Name) Then Me.ResGrd.Rows.Add("Groups", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Layer Processing
                        If Me.ChkLay.Checked Then
                            ' Layers matched by name get ten property checks, each adding its own
                            ' row, so one layer can yield several rows. Layers that depend on
                            ' external references are skipped in the old-side loop.
                            Using RecOld As LayerTable = TraOld.GetObject(DbsOld.LayerTableId, OpenMode.ForRead, False), RecNew As LayerTable = TraNew.GetObject(DbsNew.LayerTableId, OpenMode.ForRead, False)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As LayerTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead)
                                        If Not RecTmp.IsDependent Then ' Xref Layers Cause False Missing Layer Errors
                                            If Not RecNew.Has(RecTmp.Name) Then
                                                Me.ResGrd.Rows.Add("Layers", "", RecTmp.Name, "", "Not Found")
                                            Else
                                                Using RecTst As LayerTableRecord = TraNew.GetObject(RecNew(RecTmp.Name), OpenMode.ForRead)
                                                    ' Boolean states are written into the row through
                                                    ' ToString, so the values read True or False.
                                                    If RecTmp.IsUsed <> RecTst.IsUsed Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.IsUsed.ToString, RecTst.IsUsed.ToString, "Status Varies")
                                                    If RecTmp.IsOff <> RecTst.IsOff Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.IsOff.ToString, RecTst.IsOff.ToString, "On/Off Varies")
                                                    If RecTmp.IsFrozen <> RecTst.IsFrozen Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.IsFrozen.ToString, RecTst.IsFrozen.ToString, "Freeze Varies")
                                                    If RecTmp.IsLocked <> RecTst.IsLocked Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.IsLocked.ToString, RecTst.IsLocked.ToString, "Locked Varies")
                                                    ' Colors are compared through their
                                                    ' ColorNameForDisplay text rather than as Color
                                                    ' objects, so two colors count as equal whenever
                                                    ' their display names match.
                                                    If RecTmp.Color.ColorNameForDisplay <> RecTst.Color.ColorNameForDisplay Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.Color.ColorNameForDisplay, RecTst.Color.ColorNameForDisplay, "Color Varies")

                                                    ' An ObjectId belongs to one database, so the two
                                                    ' layers' linetypes cannot be compared by id. Each
                                                    ' linetype record is opened through its own
                                                    ' database's transaction and the names are compared
                                                    ' instead.
                                                    Using TabOld As LinetypeTable = TraOld.GetObject(DbsOld.LinetypeTableId, OpenMode.ForRead), TabNew As LinetypeTable = TraNew.GetObject(DbsNew.LinetypeTableId, OpenMode.ForRead), RecOne As LinetypeTableRecord = TraOld.GetObject(RecTmp.LinetypeObjectId, OpenMode.ForRead), RecTwo As LinetypeTableRecord = TraNew.GetObject(RecTst.LinetypeObjectId, OpenMode.ForRead)
                                                        If RecOne.Name <> RecTwo.Name Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecOne.Name, RecTwo.Name, "Linetype Varies")
                                                    End Using

                                                    If RecTmp.LineWeight <> RecTst.LineWeight Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.LineWeight.ToString, RecTst.LineWeight.ToString, "LineWeight Varies")
                                                    ' Plot style names are upper-cased before comparing,
                                                    ' as descriptions are below, so only a change in
                                                    ' spelling produces a row.
                                                    If RecTmp.PlotStyleName.ToUpper <> RecTst.PlotStyleName.ToUpper Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.PlotStyleName, RecTst.PlotStyleName, "PlotStyle Varies")

                                                    If RecTmp.IsPlottable <> RecTst.IsPlottable Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.IsPlottable.ToString, RecTst.IsPlottable.ToString, "Plot Varies")
                                                    If RecTmp.Description.ToUpper <> RecTst.Description.ToUpper Then Me.ResGrd.Rows.Add("Layers", RecTmp.Name, RecTmp.Description, RecTst.Description, "Description Varies")
                                                End Using
                                            End If
                                        End If
                                    End Using
                                Next
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As LayerTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If Not RecOld.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("Layers", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next

                            End Using
                        End If

                        ' Begin Layout Processing
                        If Me.ChkLyo.Checked Then
                            ' Layouts are found through the block table: every record with
                            ' IsLayout set owns a Layout reached by LayoutId. Layouts are matched
                            ' by LayoutName ignoring case, with a full scan of the new block table
                            ' for each old layout. For example, old Model and Sheet1 against new
                            ' MODEL and Sheet2 matches Model, reports Sheet1 Not Found and later
                            ' reports Sheet2 Added.
                            Using RecOld As BlockTable = TraOld.GetObject(DbsOld.BlockTableId, OpenMode.ForRead, False), RecNew As BlockTable = TraNew.GetObject(DbsNew.BlockTableId, OpenMode.ForRead, False)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As BlockTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead, False)
                                        If RecTmp.IsLayout Then
                                            Using LayTmp As Layout = TraOld.GetObject(RecTmp.LayoutId, OpenMode.ForRead)
                                                ' LayFnd is reset for each old layout and set only
                                                ' when a same-named new layout is met; Exit For then
                                                ' stops the scan of the new block table at that
                                                ' first match.
                                                Dim LayFnd As Boolean = False
                                                For Each IdtNew As ObjectId In RecNew
                                                    Using RecTst As BlockTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead, False)
                                                        If RecTst.IsLayout Then
                                                            Using LayTst As Layout = TraNew.GetObject(RecTst.LayoutId, OpenMode.ForRead)
                                                                If LayTmp.LayoutName.ToUpper = LayTst.LayoutName.ToUpper Then

                                                                    ' Ten page-setup values are checked for the matched
                                                                    ' pair. Text values such as the media and
                                                                    ' configuration names are upper-cased first, and the
                                                                    ' rest are compared directly.
                                                                    If LayTmp.CanonicalMediaName.ToUpper <> LayTst.CanonicalMediaName.ToUpper Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.CanonicalMediaName, LayTst.CanonicalMediaName, "Media Varies")
                                                                    If LayTmp.PlotCentered <> LayTst.PlotCentered Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotCentered.ToString, LayTst.PlotCentered.ToString, "Centered Varies")

                                                                    If LayTmp.PlotConfigurationName.ToUpper <> LayTst.PlotConfigurationName.ToUpper Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotConfigurationName, LayTst.PlotConfigurationName, "Config Varies")
                                                                    If LayTmp.PlotHidden <> LayTst.PlotHidden Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotHidden.ToString, LayTst.PlotHidden.ToString, "Hidden Varies")
                                                                    If LayTmp.PlotOrigin <> LayTst.PlotOrigin Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotOrigin.ToString, LayTst.PlotOrigin.ToString, "Origin Varies")
                                                                    If LayTmp.PlotPaperUnits <> LayTst.PlotPaperUnits Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotPaperUnits.ToString, LayTst.PlotPaperUnits.ToString, "Units Varies")
                                                                    If LayTmp.PlotRotation <> LayTst.PlotRotation Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotRotation.ToString, LayTst.PlotRotation.ToString, "Rotation Varies")
                                                                    If LayTmp.PlotType <> LayTst.PlotType Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotType.ToString, LayTst.PlotType.ToString, "Type Varies")
                                                                    If LayTmp.PlotViewportBorders <> LayTst.PlotViewportBorders Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.PlotViewportBorders.ToString, LayTst.PlotViewportBorders.ToString, "VpBorders Varies")
                                                                    If LayTmp.StdScale <> LayTst.StdScale Then Me.ResGrd.Rows.Add("Layouts", LayTmp.LayoutName, LayTmp.StdScale.ToString, LayTst.StdScale.ToString, "StdScale Varies")

                                                                    LayFnd = True
                                                                    Exit For
                                                                End If
                                                            End Using
                                                        End If
                                                    End Using
                                                Next
                                                ' Tested only after the scan, so an old layout with
                                                ' no same-named partner gives exactly one Not Found
                                                ' row.
                                                If Not LayFnd Then Me.ResGrd.Rows.Add("Layouts", "", LayTmp.LayoutName, "", "Not Found")
                                            End Using
                                        End If
                                    End Using
                                Next
                                ' Reverse scan using the same case-insensitive name match; it
                                ' records only new layouts that have no partner among the old
                                ' ones.
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTst As BlockTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If RecTst.IsLayout Then
                                            Using LayTst As Layout = TraNew.GetObject(RecTst.LayoutId, OpenMode.ForRead)
                                                Dim LayFnd As Boolean = False
                                                For Each IdtOld As ObjectId In RecOld
                                                    Using LayTmp As BlockTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead, False)
                                                        If LayTmp.IsLayout Then
                                                            Using LayOld As Layout = TraOld.GetObject(LayTmp.LayoutId, OpenMode.ForRead)
                                                                If LayTst.LayoutName.ToUpper = LayOld.LayoutName.ToUpper Then
                                                                    LayFnd = True
                                                                    Exit For
                                                                End If
                                                            End Using
                                                        End If
                                                    End Using
                                                Next
                                                If Not LayFnd Then Me.ResGrd.Rows.Add("Layouts", "", "", LayTst.LayoutName, "Added")
                                            End Using
                                        End If
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Linetype Processing
                        If Me.ChkLtp.Checked Then
                            ' Linetypes are compared by name only; a linetype present in both
                            ' files with a different pattern gives no row.
                            Using RecOld As LinetypeTable = TraOld.GetObject(DbsOld.LinetypeTableId, OpenMode.ForRead), RecNew As LinetypeTable = TraNew.GetObject(DbsNew.LinetypeTableId, OpenMode.ForRead)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As LinetypeTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead)
                                        If Not RecNew.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("Linetypes", "", RecTmp.Name, "", "Not Found")
                                    End Using
                                Next
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As LinetypeTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If Not RecOld.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("Linetypes", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Plot Configuration Processing
                        If Me.ChkPcf.Checked Then
                            ' Plot settings sit in a dictionary keyed by setup name. Old entries
                            ' are looked up in the new dictionary by PlotSettingsName, then
                            ' compared on the same ten plot values used for layouts, with the item
                            ' filled from PlotConfigurationName.
                            Using RecOld As DBDictionary = TraOld.GetObject(DbsOld.PlotSettingsDictionaryId, OpenMode.ForRead), RecNew As DBDictionary = TraNew.GetObject(DbsNew.PlotSettingsDictionaryId, OpenMode.ForRead)
                                For Each IdtOld As DictionaryEntry In RecOld
                                    Using RecTmp As PlotSettings = TraOld.GetObject(IdtOld.Value, OpenMode.ForRead)
                                        If Not RecNew.Contains(RecTmp.PlotSettingsName) Then
                                            Me.ResGrd.Rows.Add("PlotConfigs", "", RecTmp.PlotConfigurationName, "", "Not Found")
                                        Else
                                            Using RecTst As PlotSettings = TraNew.GetObject(RecNew(RecTmp.PlotSettingsName), OpenMode.ForRead)
                                                If RecTmp.CanonicalMediaName.ToUpper <> RecTst.CanonicalMediaName.ToUpper Then ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.CanonicalMediaName, RecTst.CanonicalMediaName, "Media Varies")
                                                If RecTmp.PlotCentered <> RecTst.PlotCentered Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotCentered.ToString, RecTst.PlotCentered.ToString, "Centered Varies")
                                                If RecTmp.PlotConfigurationName.ToUpper <> RecTst.PlotConfigurationName.ToUpper Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotConfigurationName, RecTst.PlotConfigurationName, "Config Varies")
                                                If RecTmp.PlotHidden <> RecTst.PlotHidden Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotHidden.ToString, RecTst.PlotHidden.ToString, "Hidden Varies")
                                                If RecTmp.PlotOrigin <> RecTst.PlotOrigin Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotOrigin.ToString, RecTst.PlotOrigin.ToString, "Origin Varies")
                                                If RecTmp.PlotPaperUnits <> RecTst.PlotPaperUnits Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotPaperUnits.ToString, RecTst.PlotPaperUnits.ToString, "Units Varies")
                                                If RecTmp.PlotRotation <> RecTst.PlotRotation Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotRotation.ToString, RecTst.PlotRotation.ToString, "Rotation Varies")
                                                If RecTmp.PlotType <> RecTst.PlotType Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotType.ToString, RecTst.PlotType.ToString, "Type Varies")
                                                If RecTmp.PlotViewportBorders <> RecTst.PlotViewportBorders Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.PlotViewportBorders.ToString, RecTst.PlotViewportBorders.ToString, "VpBorders Varies")
                                                If RecTmp.StdScale <> RecTst.StdScale Then Me.ResGrd.Rows.Add("PlotConfigs", RecTmp.PlotConfigurationName, RecTmp.StdScale.ToString, RecTst.StdScale.ToString, "StdScale Varies")

                                            End Using
                                        End If
                                    End Using
                                Next
                                ' New entries are tested against the old dictionary using their
                                ' PlotConfigurationName, and any that are not found are written as
                                ' an Added row.
                                For Each IdtNew As DictionaryEntry In RecNew
                                    Using RecTmp As PlotSettings = TraNew.GetObject(IdtNew.Value, OpenMode.ForRead)
                                        If Not RecOld.Contains(RecTmp.PlotConfigurationName) Then Me.ResGrd.Rows.Add("PlotConfigs", "", RecTmp.PlotConfigurationName, "", "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Text Style Processing
                        If Me.ChkTxt.Checked Then
                            ' Text styles matched by name compare font file names
                            ' case-insensitively and four numbers directly: the fixed height, the
                            ' obliquing angle, the last used height and the width factor.
                            Using RecOld As TextStyleTable = TraOld.GetObject(DbsOld.TextStyleTableId, OpenMode.ForRead), RecNew As TextStyleTable = TraNew.GetObject(DbsNew.TextStyleTableId, OpenMode.ForRead)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As TextStyleTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead)
                                        If Not RecNew.Has(RecTmp.Name) Then
                                            Me.ResGrd.Rows.Add("TextStyles", "", RecTmp.Name, "", "Not Found")
                                        Else
                                            Using RecTst As TextStyleTableRecord = TraNew.GetObject(RecNew(RecTmp.Name), OpenMode.ForRead, False)
                                                If RecTmp.BigFontFileName.ToUpper <> RecTst.BigFontFileName.ToUpper Then Me.ResGrd.Rows.Add("TextStyles", RecTmp.Name, RecTmp.BigFontFileName, RecTst.BigFontFileName, "BigFont Varies")
                                                If RecTmp.FileName.ToUpper <> RecTst.FileName.ToUpper Then Me.ResGrd.Rows.Add("TextStyles", RecTmp.Name, RecTmp.FileName, RecTst.FileName, "FileName Varies")
                                                If RecTmp.TextSize <> RecTst.TextSize Then Me.ResGrd.Rows.Add("TextStyles", RecTmp.Name, RecTmp.TextSize.ToString, RecTst.TextSize.ToString, "Height Varies")
                                                If RecTmp.ObliquingAngle <> RecTst.ObliquingAngle Then Me.ResGrd.Rows.Add("TextStyles", RecTmp.Name, RecTmp.ObliquingAngle.ToString, RecTst.ObliquingAngle.ToString, "Oblique Varies")
                                                If RecTmp.PriorSize <> RecTst.PriorSize Then Me.ResGrd.Rows.Add("TextStyles", RecTmp.Name, RecTmp.PriorSize.ToString, RecTst.PriorSize.ToString, "LastHeight Varies")
                                                If RecTmp.XScale <> RecTst.XScale Then Me.ResGrd.Rows.Add("TextStyles", RecTmp.Name, RecTmp.XScale.ToString, RecTst.XScale.ToString, "Width Varies")
                                            End Using
                                        End If
                                    End Using
                                Next
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As TextStyleTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If Not RecOld.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("TextStyles", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin UserCoordinateSystem Processing
                        If Me.ChkUcs.Checked Then
                            ' UCS records matched by name compare the origin and both axis
                            ' vectors, and each differing value is shown through ToString in its
                            ' row.
                            Using RecOld As UcsTable = TraOld.GetObject(DbsOld.UcsTableId, OpenMode.ForRead), RecNew As UcsTable = TraNew.GetObject(DbsNew.UcsTableId, OpenMode.ForRead)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As UcsTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead)
                                        If Not RecNew.Has(RecTmp.Name) Then
                                            Me.ResGrd.Rows.Add("Ucss", "", RecTmp.Name, "", "Not Found")
                                        Else
                                            Using RecTst As UcsTableRecord = TraNew.GetObject(RecNew(RecTmp.Name), OpenMode.ForRead, False)
                                                If RecTmp.Origin <> RecTst.Origin Then Me.ResGrd.Rows.Add("Ucss", RecTmp.Name, RecTmp.Origin.ToString, RecTst.Origin.ToString, "Origin Varies")
                                                If RecTmp.XAxis <> RecTst.XAxis Then Me.ResGrd.Rows.Add("Ucss", RecTmp.Name, RecTmp.XAxis.ToString, RecTst.XAxis.ToString, "XAxis Varies")
                                                If RecTmp.YAxis <> RecTst.YAxis Then Me.ResGrd.Rows.Add("Ucss", RecTmp.Name, RecTmp.YAxis.ToString, RecTst.YAxis.ToString, "YAxis Varies")

                                            End Using
                                        End If
                                    End Using
                                Next
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As Teigha.DatabaseServices.UcsTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If Not RecOld.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("Ucss", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Views Processing
                        If Me.ChkVue.Checked Then
                            ' Named views matched by name compare the center, direction, height,
                            ' target and width, one row per differing value.
                            Using RecOld As ViewTable = TraOld.GetObject(DbsOld.ViewTableId, OpenMode.ForRead), RecNew As ViewTable = TraNew.GetObject(DbsNew.ViewTableId, OpenMode.ForRead)
                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As ViewTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead)
                                        If Not RecNew.Has(RecTmp.Name) Then
                                            Me.ResGrd.Rows.Add("Views", "", RecTmp.Name, "", "Not Found")
                                        Else
                                            Using RecTst As ViewTableRecord = TraNew.GetObject(RecNew(RecTmp.Name), OpenMode.ForRead, False)
                                                If RecTmp.CenterPoint <> RecTst.CenterPoint Then Me.ResGrd.Rows.Add("Views", RecTmp.Name, RecTmp.CenterPoint.ToString, RecTst.CenterPoint.ToString, "Center Varies")
                                                If RecTmp.ViewDirection <> RecTst.ViewDirection Then Me.ResGrd.Rows.Add("Views", RecTmp.Name, RecTmp.ViewDirection.ToString, RecTst.ViewDirection.ToString, "Direction Varies")
                                                If RecTmp.Height <> RecTst.Height Then Me.ResGrd.Rows.Add("Views", RecTmp.Name, RecTmp.Height.ToString, RecTst.Height.ToString, "Height Varies")
                                                If RecTmp.Target <> RecTst.Target Then Me.ResGrd.Rows.Add("Views", RecTmp.Name, RecTmp.Target.ToString, RecTst.Target.ToString, "Target Varies")
                                                If RecTmp.Width <> RecTst.Width Then Me.ResGrd.Rows.Add("Views", RecTmp.Name, RecTmp.Width.ToString, RecTst.Width.ToString, "Width Varies")
                                            End Using
                                        End If
                                    End Using
                                Next
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As ViewTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead)
                                        If Not RecOld.Has(RecTmp.Name) Then Me.ResGrd.Rows.Add("Views", "", "", RecTmp.Name, "Added")
                                    End Using
                                Next
                            End Using
                        End If

                        ' Begin Variable Processing
                        If Me.ChkVar.Checked Then
                            ' Header variable names come from DwgVariables.GetDbsVarNames. Four
                            ' names are removed from the returned dictionary before the loop, so
                            ' those variables are never read.
                            Dim VarLst As Dictionary(Of String, DwgVariables.VariableProperties) = DwgVariables.GetDbsVarNames
                            VarLst.Remove("DIMSHO")
                            VarLst.Remove("DXEVAL")
                            VarLst.Remove("PUCSORTHOGRAPHIC")
                            VarLst.Remove("UCSORTHOGRAPHIC")
                            For Each DwgVar As KeyValuePair(Of String, DwgVariables.VariableProperties) In VarLst
                                Dim VarTmp As String = DwgVar.Key
                                ' Names containing FILENAME are skipped, as are TDINDWG and
                                ' TDUSRTIMER. These hold file names or elapsed editing time, which
                                ' differ between almost any two files.
                                If Not VarTmp.Contains("FILENAME") AndAlso VarTmp <> "TDINDWG" AndAlso VarTmp <> "TDUSRTIMER" Then
                                    Try
                                        ' CallByName reads, through late binding, the Database
                                        ' property whose name equals the variable name. A name
                                        ' with no such property, or a getter that throws, lands in
                                        ' the Catch and is echoed to the editor instead of
                                        ' stopping the loop.
                                        Dim Var1 As Object = CallByName(DbsOld, VarTmp, CallType.Get)
                                        Dim Var2 As Object = CallByName(DbsNew, VarTmp, CallType.Get)
                                        ' Object.Equals compares the boxed values by type and
                                        ' value. Integer 1 against Integer 0 adds a row holding
                                        ' both raw objects, while two equal values add none.
                                        If Not Object.Equals(Var1, Var2) Then Me.ResGrd.Rows.Add("Variables", VarTmp, Var1, Var2, "Variable Differs")
                                    Catch ex As Exception
                                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "Variable (" & VarTmp & ") Comparison Failed !!!", True)
                                    End Try
                                End If
                            Next
                        End If

                        '  Begin Generic Object Processing
                        If Me.ChkObj.Checked Then

                            ' ObjLst maps each entity to a tag string 'flag¦layout', where flag is
                            ' A, C, R or ? and layout is the name of the layout that owns the
                            ' entity. ObjDbs holds the same ids in the order found and drives the
                            ' highlighting loop. Every id added to one is added to the other, and
                            ' the ids come from both side databases.
                            Dim ObjLst As New Dictionary(Of ObjectId, String)
                            Dim ObjDbs As New ObjectIdCollection

                            ' A - New Drawing Object, Color Blue on Original Page
                            ' C - Changed Drawing Object, Original Property, Color Magenta on Original Page
                            ' R - Removed Drawing Object, Color Red on Original Page
                            ' ? - Changed Drawing Object Type, Color Gray on Original Page

                            Dim ExlLst As New List(Of String)(New String() {"BlockId", "BlockTableRecord", "Body", "DimBlockId", "DynamicBlockTableRecord", 'Ignore read only property & internal objects
                                                                            "Dimtxsty", "DimensionStyle", "Id", "ImageDefId", "LayerId", "LinetypeId", "MaterialId", "NonRectClipEntityId", "ObjectId", "OwnerId", "ReactorId", 'Ignore all DbId properties
                                                                            "UnmanagedObject", "TextStyle", "TextStyleId", "VisualStyleId"})    'Ignore TextStyleId, VisualStyleId (Too many errors)

                            ' This first pass walks only the layout blocks of the old file. Each
                            ' entity is looked up in the new file by its handle, which identifies
                            ' the same object across saves, to tell changed objects from removed
                            ' ones.
                            Using RecOld As BlockTable = TraOld.GetObject(DbsOld.BlockTableId, OpenMode.ForRead, False)

                                For Each IdtOld As ObjectId In RecOld
                                    Using RecTmp As BlockTableRecord = TraOld.GetObject(IdtOld, OpenMode.ForRead, False)

                                        ' Only do layout (Model & Paper) objects !!!
                                        If RecTmp.IsLayout Then
                                            ' Name of the layout that owns these entities; it is
                                            ' stored in the tag so the highlight copy can go to a
                                            ' layout of the same name in the active drawing.
                                            Dim OriLay As String = CType(TraOld.GetObject(RecTmp.LayoutId, OpenMode.ForRead), Layout).LayoutName

                                            For Each EntTmp As ObjectId In RecTmp
                                                Using EntOld As Entity = TraOld.GetObject(EntTmp, OpenMode.ForRead, False)
                                                    ' Determine if objects exist in new drawing first
                                                    Dim IdtNew As ObjectId = New ObjectId
                                                    Try
                                                        ' GetObjectId with False for createIfNotFound maps
                                                        ' the old entity's handle to an id in the new
                                                        ' database, and 0 is the identifier argument. A
                                                        ' lookup that throws leaves IdtNew at its default
                                                        ' value.
                                                        IdtNew = DbsNew.GetObjectId(False, EntOld.Handle, 0)
                                                    Catch ex As Exception
                                                    End Try

                                                    ' Equal handles on a live object mean it still
                                                    ' exists in the new file. Anything else, including
                                                    ' an erased object or a failed lookup, is treated
                                                    ' as removed.
                                                    If IdtNew.Handle = EntTmp.Handle AndAlso Not IdtNew.IsErased Then

                                                        ' When DbsNew.GetObjectId(False, EntOld.Handle, 0) finds an erased object it returns the erased object
                                                        ' When Transaction.GetObject(IdtNew, OpenMode.ForRead, False) encounters an erased missing object it returns NULL
                                                        Using EntNew As Object = TraNew.GetObject(IdtNew, OpenMode.ForRead, False)
                                                            ' Entities are compared property by property only
                                                            ' when their runtime type names match; a different
                                                            ' type under the same handle is reported as a Type
                                                            ' Mismatch instead.
                                                            If EntNew.GetType.Name = EntOld.GetType.Name Then

                                                                ' Every public property of the old entity's type is
                                                                ' read from both entities by reflection and compared
                                                                ' through its ToString text, skipping names listed
                                                                ' in ExlLst. A getter that throws, or a value of
                                                                ' Nothing whose ToString then fails, ends in the
                                                                ' empty Catch, so that property is simply not
                                                                ' compared. For example, Layer '0' against 'WALLS'
                                                                ' adds a 'Layer Property Varies' row.
                                                                For Each PrpInf As PropertyInfo In EntOld.GetType.GetProperties()
                                                                    If Not ExlLst.Contains(PrpInf.Name) Then
                                                                        Try
                                                                            If PrpInf.GetValue(EntOld, Nothing).ToString <> PrpInf.GetValue(EntNew, Nothing).ToString Then

                                                                                ' One row is added per differing property, so an
                                                                                ' entity that was moved and recolored can give
                                                                                ' several rows, while its tag below is recorded only
                                                                                ' once.
                                                                                Me.ResGrd.Rows.Add("Objects", EntOld.GetType.Name, "ObjectID:" & EntOld.ObjectId.ToString, "ObjectID:" & EntOld.ObjectId.ToString, PrpInf.Name & " Property Varies")

                                                                                ' Color the first objects changed & ignore others affected by parent changes
                                                                                If Not ObjDbs.Contains(EntTmp) Then
                                                                                    ' The ObjDbs check keeps a single C tag per entity
                                                                                    ' however many of its properties differ, which also
                                                                                    ' keeps Dictionary.Add from meeting a repeated key.
                                                                                    ObjLst.Add(EntTmp, "C" & "¦" & OriLay)
                                                                                    ObjDbs.Add(EntTmp)
                                                                                End If
                                                                            End If
                                                                        Catch ex As Exception
                                                                        End Try
                                                                    End If
                                                                Next
                                                            Else
                                                                ' Type mismatch rows carry the handle as the item
                                                                ' and the two type names as the values; the
                                                                ' ContainsKey guard prevents a second tag for the
                                                                ' same id.
                                                                ResGrd.Rows.Add("Objects", EntOld.Handle.ToString, EntOld.GetType.Name, EntNew.GetType.Name, "Type Mismatch")
                                                                If Not ObjLst.ContainsKey(EntTmp) Then
                                                                    ObjLst.Add(EntTmp, "?" & "¦" & OriLay)
                                                                    ObjDbs.Add(EntTmp)
                                                                End If
                                                            End If
                                                        End Using
                                                    Else
                                                        ' Object was deleted from new drawing
                                                        Me.ResGrd.Rows.Add("Objects", EntOld.GetType.Name, "ObjectID:" & EntOld.ObjectId.ToString, "", "Object Missing")
                                                        ' Removed entities are tagged R with their old
                                                        ' layout name. Each old entity is visited once, so
                                                        ' this Add never meets a repeated key.
                                                        ObjLst.Add(EntTmp, "R" & "¦" & OriLay)
                                                        ObjDbs.Add(EntTmp)
                                                    End If
                                                End Using
                                            Next
                                        End If
                                    End Using
                                Next
                            End Using

                            ' Search for new objects in new drawing
                            Using RecNew As BlockTable = TraNew.GetObject(DbsNew.BlockTableId, OpenMode.ForRead, False)
                                ' Second pass over the new file's layout blocks. Property changes
                                ' were already found from the old side, so only type mismatches
                                ' and objects with no old counterpart are recorded here, tagged
                                ' with the new-side layout name.
                                For Each IdtNew As ObjectId In RecNew
                                    Using RecTmp As BlockTableRecord = TraNew.GetObject(IdtNew, OpenMode.ForRead, False)
                                        If RecTmp.IsLayout Then
                                            Dim ChgLay As String = CType(TraNew.GetObject(RecTmp.LayoutId, OpenMode.ForRead), Layout).LayoutName
                                            For Each EntTmp As ObjectId In RecTmp
                                                Using EntNew As Entity = TraNew.GetObject(EntTmp, OpenMode.ForRead, False)
                                                    Dim IdtOld As New ObjectId
                                                    Try
                                                        ' Same handle lookup as the first pass, in the other
                                                        ' direction: the new entity's handle is mapped to an
                                                        ' id in the old database.
                                                        IdtOld = DbsOld.GetObjectId(False, EntNew.Handle, 0)
                                                    Catch ex As Exception
                                                    End Try
                                                    ' A matching handle means the old file holds an
                                                    ' object with this handle; a change of type is the
                                                    ' only difference reported for it in this pass.
                                                    If IdtOld.Handle = EntTmp.Handle Then
                                                        Using EntOld As Object = TraOld.GetObject(IdtOld, OpenMode.ForRead, False)
                                                            If EntOld.GetType.Name <> EntNew.GetType.Name Then
                                                                ResGrd.Rows.Add("Objects", EntNew.Handle.ToString, EntNew.GetType.Name, EntOld.GetType.Name, "Type Mismatch")
                                                                If Not ObjLst.ContainsKey(EntTmp) Then
                                                                    ObjLst.Add(EntTmp, "?" & "¦" & ChgLay)
                                                                    ObjDbs.Add(EntTmp)
                                                                End If
                                                            End If
                                                        End Using
                                                    Else
                                                        ' Object was added to new drawing
                                                        Me.ResGrd.Rows.Add("Objects", EntNew.GetType.Name, "ObjectID:" & EntNew.ObjectId.ToString, "", "Object Added")
                                                        ' Added entities are tagged A under their new-side
                                                        ' ids, which are distinct from any old-side id, so
                                                        ' they never collide with tags from the first pass.
                                                        ObjLst.Add(EntTmp, "A" & "¦" & ChgLay)
                                                        ObjDbs.Add(EntTmp)
                                                    End If
                                                End Using
                                            Next
                                        End If
                                    End Using
                                Next
                            End Using

                            '  Now change colors in original layouts
                            If ObjDbs.Count > 0 Then
                                Dim DbsOri As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                                Using TraDrw = DbsOri.TransactionManager.StartTransaction

                                    Dim IdsOri As New ObjectIdCollection
                                    For Each IdtObj As ObjectId In ObjDbs
                                        ' Splitting the tag on ¦ gives the flag at index 0 and the
                                        ' layout name at index 1; for example, 'R¦Model' gives R
                                        ' and Model.
                                        Dim ObjLay As List(Of String) = New List(Of String)(ObjLst(IdtObj).Split("¦"c))

                                        ' Make a duplicate object in original database
                                        Using LayMgr As LayoutManager = LayoutManager.Current
                                            ' Each tagged entity needs a layout with its source
                                            ' layout's name in the active drawing. One is created
                                            ' when GetLayoutId returns an invalid id, so copies
                                            ' from a layout the active drawing lacks still have
                                            ' somewhere to go.
                                            Dim LayTmp As ObjectId = LayMgr.GetLayoutId(ObjLay(1))
                                            If Not LayTmp.IsValid Then
                                                LayMgr.CreateLayout(ObjLay(1))
                                                LayTmp = LayMgr.GetLayoutId(ObjLay(1))
                                            End If
                                            ' The layout is opened only to reach
                                            ' BlockTableRecordId, the owner that receives the
                                            ' clone.
                                            Dim TmpLay As Layout = TraDrw.GetObject(LayTmp, OpenMode.ForRead)
                                            Try
                                                ' IdsOri is cleared and refilled for each entity, so
                                                ' WblockCloneObjects clones exactly one object per
                                                ' call. With DuplicateRecordCloning.Replace,
                                                ' same-named table records brought along with the
                                                ' entity replace existing ones, and the IdMapping
                                                ' then gives the clone's id through the source id's
                                                ' IdPair.
                                                IdsOri.Clear()
                                                IdsOri.Add(IdtObj)
                                                Using IdtMap As New IdMapping
                                                    DbsOri.WblockCloneObjects(IdsOri, TmpLay.BlockTableRecordId, IdtMap, DuplicateRecordCloning.Replace, False)
                                                    Dim IdpOri As IdPair = IdtMap(IdtObj)
                                                    Dim IdtClr As ObjectId = IdpOri.Value

                                                    ' The clone is opened for write and its color index
                                                    ' is chosen by the flag. The Select Case has a
                                                    ' branch for each of the four flags set above, so
                                                    ' every tagged clone is recolored.
                                                    Dim EntOri As Entity = TraDrw.GetObject(IdtClr, OpenMode.ForWrite)
                                                    Select Case ObjLay(0)
                                                        Case "A" 'Blue
                                                            EntOri.Color = Color.FromColorIndex(ColorMethod.ByAci, 5)
                                                        Case "C" 'Magenta
                                                            EntOri.Color = Color.FromColorIndex(ColorMethod.ByAci, 6)
                                                        Case "R" 'Red
                                                            EntOri.Color = Color.FromColorIndex(ColorMethod.ByAci, 1)
                                                        Case "?" 'Gray
                                                            EntOri.Color = Color.FromColorIndex(ColorMethod.ByAci, 9)
                                                    End Select
                                                End Using
                                            Catch ex As Exception
                                                ' A failure for one entity is echoed with its
                                                ' ObjectId text stripped of parentheses, and the
                                                ' loop moves on to the next tag.
                                                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Generating ObjectID [" & IdtObj.ToString.Replace("(", "").Replace(")", "") & "]", True)
                                            End Try
                                        End Using
                                    Next
                                    TraDrw.Commit()
                                End Using
                            End If
                        End If

                    End Using
                End Using

                ' Cleanup transaction on the active drawing: the placeholder '.' is deleted only
                ' when more than two layout names are listed, and with two or fewer it stays in
                ' place.
                Using TraAct = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                    If SupExtEditor.LayoutList(SupExtEditor.ActEdt).Count > 2 Then
                        SupExtEditor.LayoutDelete(SupExtEditor.ActEdt, ".")
                    End If

                    TraAct.Commit()
                    ' Regen redraws the active view so the recolored clones appear.
                    SupExtEditor.ActEdt.Regen()
                End Using
                Cursor = Cursors.Default
                GenSystem.DoEvents
                ResGrd.ResumeLayout
            Else
                MsgBox("A specified file cannot be found !!!", vbExclamation, "DWG Records Compare")
            End If
        Else
            MsgBox("Same file name specified for both files !!!", vbExclamation, "DWG Records Compare")
        End If
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which saves the checkbox states.
    ''' </summary>
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Filters the result rows by the category chosen in CatLst. 'All' shows every row, and any
    ''' other text shows only rows whose first cell equals it exactly. Nothing happens while the
    ''' grid is empty, which covers the SelectedIndex set during form load.
    ''' </summary>
    Private Sub CatLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CatLst.SelectedIndexChanged
        If ResGrd.RowCount > 0 Then
            Cursor = Cursors.WaitCursor
            GenSystem.DoEvents

            ResGrd.SuspendLayout
            ' Auto-sizing is switched off for every column while rows are hidden or shown and set
            ' again after the loop, so widths are measured for the visible rows once the loop is
            ' done.
            For iLp0 As Integer = 0 To (Me.ResGrd.ColumnCount - 1)
                ResGrd.Columns.Item(iLp0).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Next

            ' The progress display is sized to the row count, advanced once per row and stopped
            ' after the loop.
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt(), "Processing: ", ResGrd.RowCount)
            For iLp0 As Integer = 0 To (Me.ResGrd.RowCount - 1)
                If CatLst.Text = "All" Then
                    ResGrd.Rows(iLp0).Visible = True
                Else
                    ' The first cell holds the category text given when the row was added, such as
                    ' Layers or Objects. Choosing Layers hides the Objects rows and shows all
                    ' Layers rows.
                    ResGrd.Rows(iLp0).Visible = IIf(ResGrd.Item(0, iLp0).Value = CatLst.Text, True, False)
                End If
                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            Next
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt())

            ' Four columns fit their content and ComCol takes the remaining width.
            ResGrd.Columns("CatCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            ResGrd.Columns("ItmCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            ResGrd.Columns("OldCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            ResGrd.Columns("NewCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            ResGrd.Columns("ComCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            ResGrd.ResumeLayout
            Cursor = Cursors.Default
            ResGrd.Focus()
            GenSystem.DoEvents
        End If
    End Sub

    ''' <summary>
    ''' Checkbox states are written to the registry under ZalvaVio and ObjKey, only when the form
    ''' closes.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Each value is stored under a name equal to its checkbox name. MainForm_Load reads the
        ' same thirteen names back, so a new category needs a matching line in both handlers.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkAid", Me.ChkAid.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkBlk", Me.ChkBlk.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkDim", Me.ChkDim.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkGrp", Me.ChkGrp.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkLay", Me.ChkLay.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkLyo", Me.ChkLyo.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkLtp", Me.ChkLtp.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkObj", Me.ChkObj.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkPcf", Me.ChkPcf.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkTxt", Me.ChkTxt.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkUcs", Me.ChkUcs.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkVar", Me.ChkVar.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ChkVue", Me.ChkVue.Checked)
    End Sub

    ''' <summary>
    ''' Applies the dark theme when the editor uses one and restores the thirteen category
    ''' checkboxes from the registry, with True as the default so an unset value leaves the category
    ''' on. It then selects the first CatLst entry.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' System Dialog Form Generation
        Dim Dlg As Control = Me

        ' Color Dialog based upon theme settings
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Dlg, AppSupport.AppUseBlu)

        ' Registry values only updated on form close
        Me.ChkAid.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkAid", True)
        Me.ChkBlk.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkBlk", True)
        Me.ChkDim.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkDim", True)
        Me.ChkGrp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkGrp", True)
        Me.ChkLay.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkLay", True)
        Me.ChkLyo.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkLyo", True)
        Me.ChkLtp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkLtp", True)
        Me.ChkObj.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkObj", True)
        Me.ChkPcf.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkPcf", True)
        Me.ChkTxt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkTxt", True)
        Me.ChkUcs.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkUcs", True)
        Me.ChkVar.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkVar", True)
        Me.ChkVue.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ChkVue", True)

        ' Setting the index raises SelectedIndexChanged, which returns at once because the grid
        ' has no rows yet.
        Me.CatLst.SelectedIndex = 0

        ' With a debugger attached, both file boxes are filled with fixed test paths.
        If Debugger.IsAttached Then
            Me.OldFil.Text = "E:\Drawing\Compare1.dwg"
            Me.NewFil.Text = "E:\Drawing\Compare2.dwg"
        End If

    End Sub

    ''' <summary>
    ''' Opens a .dwg file picker that starts in the folder of the current old-file text when
    ''' GenStrings.IsValid accepts that text. The box changes only when the dialog returns OK, so
    ''' cancelling keeps the previous path.
    ''' </summary>
    Private Sub OldSel_Click(sender As Object, e As EventArgs) Handles OldSel.Click
        Using DlgBox As New OpenFileDialog
            DlgBox.Filter = "CAD Drawing File " & "(*.dwg)|*.dwg"
            DlgBox.Title = "Select Drawing File"

            If GenStrings.IsValid(Me.OldFil.Text) Then DlgBox.InitialDirectory = Path.GetDirectoryName(Me.OldFil.Text)
            If DlgBox.ShowDialog() = Windows.Forms.DialogResult.OK Then Me.OldFil.Text = DlgBox.FileName
        End Using
    End Sub

    ''' <summary>
    ''' Same picker as OldSel_Click, feeding the new-file box.
    ''' </summary>
    Private Sub NewSel_Click(sender As Object, e As EventArgs) Handles NewSel.Click
        Using DlgBox As New OpenFileDialog
            DlgBox.Filter = "CAD Drawing File " & "(*.dwg)|*.dwg"
            DlgBox.Title = "Select Drawing File"

            If GenStrings.IsValid(Me.NewFil.Text) Then DlgBox.InitialDirectory = Path.GetDirectoryName(Me.NewFil.Text)
            If DlgBox.ShowDialog() = Windows.Forms.DialogResult.OK Then Me.NewFil.Text = DlgBox.FileName
        End Using
    End Sub

    ''' <summary>
    ''' Requests help using ObjKey as the topic key.
    ''' </summary>
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' Passes the grid to GenDataGrid.Copy; the cast only restates the DataGridView type that
    ''' ResGrd already has.
    ''' </summary>
    Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click
        GenDataGrid.Copy(CType(Me.ResGrd, DataGridView))
    End Sub

    ''' <summary>
    ''' Sends the grid through GenDataGrid.SendToExcel with False as its second argument;
    ''' TbrWrd_Click calls SendToWord the same way.
    ''' </summary>
    Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click
        GenDataGrid.SendToExcel(Me.ResGrd, False)
    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click
        SupExtDataGrid.SendToBrowser(Me.ResGrd)
    End Sub

    Private Sub TbrTbl_Click(sender As Object, e As EventArgs)
        SupExtDataGrid.SendToTable(Me.ResGrd)
    End Sub

    Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click
        GenDataGrid.SendToWord(Me.ResGrd, False)
    End Sub

End Class
