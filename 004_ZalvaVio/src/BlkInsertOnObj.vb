' Places a point or a chosen block insert at the points of selected drawing objects. Load restores
' saved options from the registry and fills the block list. Each selection click adds object ids
' to OidLst. Accept then works through those ids in one transaction, works out points for each
' object by its class, adds a point or insert at each one, commits and closes the form. Closing
' the form by any route writes the options back to the registry.
Imports Ds = DotNetSupp
Imports Ad = Autodesk.AutoCAD
Imports Dbs = Autodesk.AutoCAD.DatabaseServices
Imports Edt = Autodesk.AutoCAD.EditorInput
Imports Geo = Autodesk.AutoCAD.Geometry

Public Class BlkInsertOnObj
    ''' <summary>
    ''' Ids are appended on every selection and never deduplicated, so an object picked twice gets
    ''' its points or inserts added twice.
    ''' </summary>
    Dim OidLst As New List(Of Dbs.ObjectId)
    ''' <summary>
    ''' Maps block names to block record ids. It is filled in Load, and BlkLst shows its keys, so
    ''' the list text can be looked up here in Accept.
    ''' </summary>
    Dim BlkDic As Dictionary(Of String, Dbs.ObjectId)
    ''' <summary>
    ''' Used as the registry subkey for every saved option and as the help topic.
    ''' </summary>
    Dim ObjKey As String = "BlkInsObj"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        If OidLst.Count > 0 Then
            Using TRX As Dbs.Transaction = ActDbs.TransactionManager.StartTransaction
                ' The coordinate format follows LUPREC. For example, LUPREC 3 gives "0.000", so a
                ' Z of 12.34567 becomes "12.346".
                Dim LupPrc As Integer = Ad.ApplicationServices.Application.GetSystemVariable("LUPREC")
                Dim SymFmt As String = "0." & StrDup(LupPrc, "0")
                ActEdt.ProgressInit("Processing:", OidLst.Count)
                For Each OidObj As Dbs.ObjectId In OidLst
                    Dim LinPnt As New List(Of Geo.Point3d)
                    Dim EntObj As Dbs.Entity = TRX.GetObject(OidObj, Dbs.OpenMode.ForRead)
                    ' Points go into LyrSpc, but block inserts go into SupExtEditor.ActSpc.
                    Dim LyrSpc As Dbs.BlockTableRecord = ActDbs.CurrentSpaceId.GetObject(Dbs.OpenMode.ForWrite)
                    ' Leaders give only their tip point. "AcDbMLeader" uses only the first point
                    ' from SupExtEntity.Points. Every other class uses all of that call's points.
                    Select Case OidObj.ObjectClass.Name
                        Case "AcDbLeader"
                            Dim LdrRcd As Dbs.Leader = EntObj
                            LinPnt.Add(SupExtLeader.TipPoint(LdrRcd))
                        Case "MLeader"
                            Dim LdrRcd As Dbs.MLeader = EntObj
                            LinPnt.Add(SupExtLeader.TipPoint(LdrRcd))
                        Case "AcDbMLeader"
                            LinPnt.Add(SupExtEntity.Points(EntObj, 0).Item(0))
                        Case Else
                            LinPnt = SupExtEntity.Points(EntObj, 0)
                    End Select
                    For Each LinPtx As Geo.Point3d In LinPnt
                        If InsPnt.Checked Then
                            Dim DbpObj As Dbs.ObjectId = SupExtBlockRec.AddPoint(LyrSpc, LinPtx)
                            Dim DbpEnt As Dbs.DBPoint = DbpObj.GetObject(Dbs.OpenMode.ForWrite)
                            ' The layer comes from the source entity when LayObj is checked,
                            ' otherwise from the active layer. Colour index 256 is ByLayer.
                            DbpEnt.LayerId = SupExtDatabase.LayerAdd(ActDbs, IIf(LayObj.Checked, EntObj.Layer, SupExtEditor.ActiveLayer), -1)
                            DbpEnt.ColorIndex = 256
                        Else
                            ' BlkLst.Text must be a key in BlkDic. When no blocks exist, Load
                            ' disables block mode, so this branch is not reached.
                            Dim BlkObj As Dbs.ObjectId = BlkDic.Item(BlkLst.Text)
                            Dim BlkAtr As New Dictionary(Of String, String)
                            ' Attribute values are keyed by tag. ELEVATION is always set. FilDot
                            ' adds the dotted tags holding the coordinates and the source layer.
                            BlkAtr.Add("ELEVATION", LinPtx.Z.ToString(SymFmt))
                            If FilDot.Checked Then
                                BlkAtr.Add(".INSPTX", LinPtx.X.ToString(SymFmt))
                                BlkAtr.Add(".INSPTY", LinPtx.Y.ToString(SymFmt))
                                BlkAtr.Add(".INSPTZ", LinPtx.Z.ToString(SymFmt))
                                BlkAtr.Add(".LAYER", EntObj.Layer)
                            End If
                            Dim SymRcd As Dbs.BlockTableRecord = BlkObj.GetObject(Dbs.OpenMode.ForRead)
                            ' Averages the two scales for AddInsert. For example, 2 and 4 give 3.
                            ' The next lines then overwrite this with X from HorScl, Y from VerScl
                            ' and Z of 1.
                            Dim SymScl As Double = (Ds.GenStrings.ToDouble(HorScl.Text) + Ds.GenStrings.ToDouble(VerScl.Text)) * 0.5
                            Dim InsObj As Dbs.BlockReference = SupExtBlockRec.AddInsert(SupExtEditor.ActSpc, SymRcd, LinPtx, SymScl, 0, BlkAtr)
                            InsObj.LayerId = SupExtDatabase.LayerAdd(ActDbs, IIf(LayObj.Checked, EntObj.Layer, SupExtEditor.ActiveLayer), -1)
                            InsObj.ColorIndex = 256
                            InsObj.ScaleFactors = New Ad.Geometry.Scale3d(HorScl.Text, VerScl.Text, 1)
                            ' The angle is entered in degrees and stored in radians, so 90 becomes
                            ' about 1.5708.
                            InsObj.Rotation = Ds.GenMath.Deg2Rad(RotAng.Text)
                        End If
                    Next
                    ActEdt.ProgressBump()
                Next
                ' The progress bar stops before the commit. DoEvents lets each echo line show
                ' before the next step runs.
                ActEdt.ProgressStop()
                ActEdt.EchoString("DS> Committing Transaction ... ", False)
                Ds.GenSystem.DoEvents()
                TRX.Commit()
                ActEdt.EchoString("DS> Committing Transaction ... Done.", True)
                Ds.GenSystem.DoEvents()
            End Using
            ' The form closes only after a commit. The empty case only shows a message.
            Me.Close()
        Else
            MsgBox("No Objects Selected", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs for Accept, Cancel and any other close, so the last state of the options is always
        ' saved.
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsPnt", InsPnt.Checked)
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsBlk", InsBlk.Checked)
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "HorScl", HorScl.Text)
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerScl", VerScl.Text)
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RotAng", RotAng.Text)
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LayCur", LayCur.Checked)
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LayObj", LayObj.Checked)
        Ds.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilDot", FilDot.Checked)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ActEdt.DarkTheme Then Ds.GenForms.SetDark(Me, AppUseBlu)
        ' The defaults apply when nothing is saved: points, scales of 1.0, rotation of 0.0, the
        ' object's layer and dotted attributes.
        InsPnt.Checked = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsPnt", True)
        InsBlk.Checked = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsBlk", False)
        HorScl.Text = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "HorScl", "1.0")
        VerScl.Text = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerScl", "1.0")
        RotAng.Text = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RotAng", "0.0")
        LayCur.Checked = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LayCur", False)
        LayObj.Checked = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LayObj", True)
        FilDot.Checked = Ds.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilDot", True)
        Using TRX As Dbs.Transaction = ActDbs.TransactionManager.StartTransaction
            BlkDic = SupExtDatabase.BlockDictionary(ActDbs, False, False)
            BlkLst.Items.AddRange(SupExtDictionary.KeyArray(BlkDic))
            TRX.Commit()
        End Using
        ' With no blocks in the drawing, point mode is forced and block mode cannot be chosen.
        If BlkLst.Items.Count > 0 Then
            BlkLst.SelectedIndex = 0
        Else
            InsPnt.Checked = True
            InsBlk.Enabled = False
        End If
        ' Applies the panel state once, after all options have been restored.
        Me.OptionChanged(Nothing, Nothing)
    End Sub

    Private Sub ObjSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        Dim Stv(0) As Dbs.TypedValue
        Dim SfvStr As String = "*"
        ' A DxfCode.Start filter of "*" matches every entity type.
        Stv.SetValue(New Dbs.TypedValue(Dbs.DxfCode.Start, "*"), 0)
        Dim Sf As New Edt.SelectionFilter(Stv)
        Dim Ed As Edt.Editor = Ad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Dim DimPmt As Edt.PromptSelectionResult = Ed.GetSelection(Sf)
        ' A cancelled prompt leaves the list as it was, but the label and Accept state are still
        ' refreshed below.
        If DimPmt.Status = Edt.PromptStatus.OK Then
            OidLst.AddRange(DimPmt.Value.GetObjectIds)
        End If
        ' For example, five ids give "(5) Objects Selected".
        ObjRes.Text = "(" & Format(OidLst.Count, "") & ") Objects Selected"
        Accept.Enabled = (OidLst.Count > 0)
    End Sub

    Private Sub OptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsBlk.CheckedChanged, InsPnt.CheckedChanged
        If InsBlk.Checked Then
            BlkPan.Enabled = True
            ' Entering block mode reselects the first block. Point mode clears the selection,
            ' which empties BlkLst.Text.
            If BlkLst.Items.Count > 0 Then BlkLst.SelectedIndex = 0
        Else
            BlkPan.Enabled = False
            BlkLst.SelectedIndex = -1
        End If
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ActEdt.ShowHelp(ObjKey)
    End Sub
End Class
