' Builds a legend table in the active AutoCAD drawing, with one row for each linetype picked in a
' dialog. On load, the form restores its settings from the registry and fills the list with the
' drawing's linetypes. It then preselects the linetypes used by model-space entities, resolving
' ByLayer through each entity's layer. Accept hides the dialog and asks for a point, then does all
' of its work in one transaction. It builds a Table whose columns follow the checkboxes and
' creates or rebuilds one line block per linetype for the Example column. Settings are saved
' whenever the form closes, and WidPik lets the user measure the example width in the drawing.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp

Public Class LtypeLegend
    ''' <summary>
    ''' Serves as the registry subkey under "ZalvaVio" for the saved settings and as the help topic
    ''' key.
    ''' </summary>
    Private ObjKey As String = "GenLinLeg"

    ''' <summary>
    ''' With nothing selected, only a message is shown and the form stays open; otherwise the form
    ''' closes at the end, whether or not a table was made.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim TblPnt As Autodesk.AutoCAD.EditorInput.PromptPointResult
        Dim TblPopOps As Autodesk.AutoCAD.EditorInput.PromptPointOptions
        Dim AcTable As Autodesk.AutoCAD.DatabaseServices.Table
        Dim AcTblRow As Integer
        Dim LtpIdx As Integer
        Dim LtpNam As String
        Dim LtpDes As String
        Dim AcBlkTbl As Autodesk.AutoCAD.DatabaseServices.BlockTable
        Dim BlkRecId As Autodesk.AutoCAD.DatabaseServices.ObjectId
        Dim BlkRecObj As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord
        Dim LtpLin As Autodesk.AutoCAD.DatabaseServices.Line
        Dim BlkNam As String
        Dim LtpDic As Generic.Dictionary(Of String, String)
        Dim BlkNew As Boolean
        Dim TblCol As Autodesk.AutoCAD.DatabaseServices.Column
        Dim TblColIdx As Integer
        Dim TblCols As Generic.List(Of SupExtTable.TableColumn)
        Dim TblCol1 As SupExtTable.TableColumn

        'Built List of Linetypes to be Plotted
        If LtpLst.SelectedItems.Count > 0 Then
            'Hide Dialog
            SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
            'Get Point
            TblPopOps = New Autodesk.AutoCAD.EditorInput.PromptPointOptions(vbCrLf + "DS> Table Upper Left:")
            ' The dialog is hidden before this so the user can pick in the drawing; it is never
            ' shown again here, because the form closes after the prompt, even on cancel.
            TblPnt = SupExtEditor.ActEdt.GetPoint(TblPopOps)
            'Process Point
            If TblPnt.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                'Start Transaction
                Using TblTrn As Autodesk.AutoCAD.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    'Get Dictionary
                    AcBlkTbl = DirectCast(SupExtDatabase.ActDbs.BlockTableId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.BlockTable)
                    ' Maps linetype names to descriptions; each selected name must be a key here,
                    ' since it is looked up with Item rather than TryGetValue.
                    LtpDic = SupExtDatabase.LtypeCommentDict(SupExtDatabase.ActDbs, False)
                    'Add Table Columns
                    TblCol1 = New SupExtTable.TableColumn
                    ' Columns are added in a fixed order, Example, Name, Description, skipping any
                    ' whose checkbox is cleared, so the table may have one to three columns.
                    TblCols = New Generic.List(Of SupExtTable.TableColumn)
                    If FldExa.Checked Then
                        TblCol1.ColNam = "Example"
                        ' The WidVal text and 1.75 go through GenDouble.MultiplyBy, and CInt then
                        ' rounds to a whole number, so fractional widths are lost; CInt rounds
                        ' halves to even, so 10.5 becomes 10.
                        TblCol1.ColWid = CInt(DotNetSupp.GenDouble.MultiplyBy(GenStrings.ToDouble(WidVal.Text), 1.75))
                        TblCol1.ColAli = 1
                        TblCols.Add(TblCol1)
                    End If
                    If FldNam.Checked Then
                        TblCol1.ColNam = "Name"
                        TblCol1.ColWid = 15
                        TblCol1.ColAli = 2
                        TblCols.Add(TblCol1)
                    End If
                    If FldDes.Checked Then
                        TblCol1.ColNam = "Description"
                        TblCol1.ColWid = 45
                        TblCol1.ColAli = 1
                        TblCols.Add(TblCol1)
                    End If
                    'Create Table
                    AcTable = New Autodesk.AutoCAD.DatabaseServices.Table
                    ' The picked point becomes the table position, which the prompt presents as
                    ' its upper-left corner.
                    AcTable.Position = TblPnt.Value
                    SupExtTable.Initialize(AcTable, "Linetype Table", TblCols)
                    'Append to current space
                    SupExtEditor.ActSpc.AppendEntity(AcTable)
                    ' Registering the new table with the transaction is what lets the Commit below
                    ' keep it; if the Using block exits without Commit, the table is discarded.
                    TblTrn.AddNewlyCreatedDBObject(AcTable, True)
                    'Calculate Number of Rows
                    SupExtTable.SetDataRowCount(AcTable, LtpLst.SelectedItems.Count + 1, 1)
                    ' Filling starts one row past FirstRow; with three linetypes selected, rows
                    ' FirstRow+1 to FirstRow+3 get data.
                    AcTblRow = SupExtTable.FirstRow(AcTable) + 1
                    For LtpIdx = 0 To LtpLst.SelectedItems.Count - 1
                        LtpNam = CStr(LtpLst.SelectedItems.Item(LtpIdx))
                        LtpDes = LtpDic.Item(LtpNam)
                        ' The block name is the prefix plus the linetype name, both upper-cased,
                        ' so with prefix "ZLT-" the linetype "Dashed" gives "ZLT-DASHED"; running
                        ' again reuses the same block.
                        BlkNam = PreVal.Text.ToUpper + LtpNam.ToUpper
                        If AcBlkTbl.Has(BlkNam) = False Then
                            BlkNew = True
                        Else
                            BlkNew = False
                        End If
                        If BlkNew = True Then
                            'Create Block Record and Get Object
                            BlkRecId = SupExtDatabase.BlockAdd(SupExtDatabase.ActDbs, BlkNam)
                            BlkRecObj = BlkRecId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            'Fill in Block Record
                            BlkRecId = SupExtBlockRec.AddLine(BlkRecObj, 0, 0, 10, 0)
                            LtpLin = BlkRecId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            LtpLin.Linetype = LtpNam
                            ' The scale text is parsed on every pass, so every example line gets
                            ' the same linetype scale.
                            LtpLin.LinetypeScale = GenStrings.ToDouble(SclVal.Text)
                        Else
                            'If it already exists then just change the linetype and scale
                            BlkRecObj = SupExtDatabase.BlockRecByName(SupExtDatabase.ActDbs, BlkNam, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            ' An existing block is emptied and redrawn rather than skipped, so
                            ' every reference to that block already in the drawing shows the new
                            ' scale as well.
                            SupExtBlockRec.EmptyContents(BlkRecObj, Nothing)
                            BlkRecId = SupExtBlockRec.AddLine(BlkRecObj, 0, 0, 10, 0)
                            LtpLin = BlkRecId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            LtpLin.Linetype = LtpNam
                            LtpLin.LinetypeScale = GenStrings.ToDouble(SclVal.Text)
                        End If
                        ' Cells are filled by matching each column's Name, so the column index
                        ' comes from the table itself and any other column name is left empty.
                        For TblColIdx = 0 To AcTable.Columns.Count - 1
                            TblCol = AcTable.Columns.Item(TblColIdx)
                            Select Case TblCol.Name
                                Case "Example"
                                    ' SclVal is passed again here, next to the block name, for the
                                    ' Example cell.
                                    SupExtTable.SetBlock(AcTable, AcTblRow, TblColIdx, BlkNam, GenStrings.ToDouble(SclVal.Text))
                                Case "Name"
                                    AcTable.Cells.Item(AcTblRow, TblColIdx).Value = LtpNam
                                    AcTable.Cells.Item(AcTblRow, TblColIdx).Alignment = Autodesk.AutoCAD.DatabaseServices.CellAlignment.MiddleCenter
                                Case "Description"
                                    AcTable.Cells.Item(AcTblRow, TblColIdx).Value = LtpDes
                                    AcTable.Cells.Item(AcTblRow, TblColIdx).Alignment = Autodesk.AutoCAD.DatabaseServices.CellAlignment.MiddleLeft
                            End Select
                        Next
                        AcTblRow += 1
                    Next
                    ' Layout is regenerated only after every cell is filled, and before Commit, so
                    ' the committed table reflects its contents.
                    AcTable.GenerateLayout()
                    TblTrn.Commit()
                End Using
            End If
            Me.Close()
        Else
            MsgBox("No Linetypes Selected", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    Private Sub BlkAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlkAll.Click
        ' Selects every entry of the linetype list through the shared forms helper.
        DotNetSupp.GenForms.SelectAll(LtpLst)
    End Sub

    Private Sub BlkNon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlkNon.Click
        ' Clears the selection of the linetype list through the shared forms helper.
        DotNetSupp.GenForms.SelectNone(LtpLst)
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, whether from Accept or Cancel, and stores the six values that
    ''' MainForm_Load reads back under the same keys.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldExa", FldExa.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldNam", FldNam.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldDes", FldDes.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreVal", PreVal.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclVal", SclVal.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "WidVal", WidVal.Text)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LtpDic As Generic.Dictionary(Of String, Autodesk.AutoCAD.DatabaseServices.ObjectId)
        Dim LtpNms As Generic.List(Of String)
        Dim LtpDic2 As Generic.Dictionary(Of String, Autodesk.AutoCAD.DatabaseServices.ObjectId)
        Dim SymTbl As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord
        Dim BlkRefLtp As String
        Dim BlkRefEnt As Autodesk.AutoCAD.DatabaseServices.Entity
        Dim BlkRefRefId As New Autodesk.AutoCAD.DatabaseServices.ObjectId
        Dim BlkRefLary As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
        Dim BlkRefLtpr As Autodesk.AutoCAD.DatabaseServices.LinetypeTableRecord
        Dim LtyEnu As Generic.KeyValuePair(Of String, Autodesk.AutoCAD.DatabaseServices.ObjectId)
        Dim LtyCtl As Integer

        'Control Colors
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            ' The dialog's colors are switched to the dark scheme only when the editor reports a
            ' dark theme.
            Call DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If

        'Form Caption
        If Not Debugger.IsAttached Then
            ' The product name is added to the caption only when no debugger is attached.
            Me.Text = My.Application.Info.ProductName + " " + Me.Text
        End If

        'Restore Settings
        FldExa.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldExa", True))
        ' When no value is stored, the defaults are: all three columns checked, prefix "ZLT-",
        ' scale "0.20" and width "5.75".
        FldNam.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldNam", True))
        FldDes.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldDes", True))
        PreVal.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PreVal", "ZLT-"))
        SclVal.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclVal", "0.20"))
        WidVal.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "WidVal", "5.75"))

        'Get List of All Linetypes
        Using TrnSta As Autodesk.AutoCAD.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            ' Maps linetype names to ObjectIds; every linetype found on a model-space entity must
            ' be a key here, because it is looked up directly when recording used linetypes.
            LtpDic = SupExtDatabase.LtypeDictionary(SupExtDatabase.ActDbs, False)
            LtpNms = SupExtDatabase.LtypeList(SupExtDatabase.ActDbs, False)
            ' ByBlock and ByLayer point to an inherited linetype rather than naming a pattern, so
            ' they are left out of the list.
            LtpNms.Remove("ByBlock")
            LtpNms.Remove("ByLayer")
            LtpLst.Items.AddRange(LtpNms.ToArray)

            'Determine Linetypes Used
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Determining Linetypes Used in Drawing ...", False)
            ' Only entities directly in model space are scanned; paper-space layouts and the
            ' contents of nested block definitions are not examined.
            SymTbl = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
            ' Keyed by linetype name, so each linetype used is recorded once, however many
            ' entities use it.
            LtpDic2 = New Generic.Dictionary(Of String, Autodesk.AutoCAD.DatabaseServices.ObjectId)
            For Each ObjId As Autodesk.AutoCAD.DatabaseServices.ObjectId In SymTbl 'Cycle through each object in model space
                'Get Primary Object
                BlkRefEnt = ObjId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                'Get Linetype
                BlkRefLtp = BlkRefEnt.Linetype
                'If ByLayer Then Get Layer's Linetype
                If BlkRefLtp.ToUpper = "BYLAYER" Then
                    ' A ByLayer entity is counted under its layer's linetype; the upper-case
                    ' comparison makes this case-insensitive, while ByBlock entities are stored as
                    ' "ByBlock", which is not in the list.
                    BlkRefRefId = BlkRefEnt.LayerId
                    BlkRefLary = BlkRefRefId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    BlkRefRefId = BlkRefLary.LinetypeObjectId
                    BlkRefLtpr = BlkRefRefId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    BlkRefLtp = BlkRefLtpr.Name
                End If
                'Add if not already present
                If LtpDic2.ContainsKey(BlkRefLtp) = False Then LtpDic2.Add(BlkRefLtp, LtpDic(BlkRefLtp))
            Next
            'A dictionary keeps only one reference of each linetype

            'Select Installed Linetypes Used
            For Each LtyEnu In LtpDic2
                ' An item is selected when its exact name is a key of LtpDic2; Dictionary's
                ' default string comparer is case-sensitive, and the outer loop runs this same
                ' check once per used linetype.
                For LtyCtl = 0 To LtpLst.Items.Count - 1
                    If LtpDic2.ContainsKey(CStr(LtpLst.Items.Item(LtyCtl))) = True Then
                        LtpLst.SetSelected(LtyCtl, True)
                    End If
                Next
            Next
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Determining Linetypes Used in Drawing ... Done.", True)
            ' Nothing is modified here; the commit just ends the read transaction.
            TrnSta.Commit()
        End Using
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ' The help topic is chosen by the same key used for the registry settings.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub WidPik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WidPik.Click
        Dim ClmWid As Double
        Dim ClmPik As PromptDoubleResult
        Dim ClmPop As PromptDistanceOptions
        'Hide dialog box
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        'Get Point
        ClmPop = New Autodesk.AutoCAD.EditorInput.PromptDistanceOptions(vbCrLf + "DS> Width:")
        ' Zero and negative distances are refused at the prompt, so any width stored from here is
        ' positive.
        ClmPop.AllowZero = False
        ClmPop.AllowNegative = False
        ClmPik = SupExtEditor.ActEdt.GetDistance(ClmPop)
        'Process It
        If ClmPik.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            ClmWid = ClmPik.Value
            ' The distance is written with four decimals, so 3.5 becomes "3.5000", which Accept
            ' later parses back.
            WidVal.Text = ClmWid.ToString("0.0000")
        End If
        ' Unlike Accept, this always shows the dialog again, even when the prompt was cancelled.
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
End Class
