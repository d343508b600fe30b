' Applies one batch action to every checked layout of the active drawing. The actions are deleting
' references of chosen blocks, inserting a block with attribute values, inserting a raster image,
' or cloning objects picked earlier. Load fills the layout list, checking every layout except
' Model, and fills the block, layer and image lists. The pick button stores handles in a shared
' field, so the pick must happen before Process for the copy tab to have anything to clone.
' Process chooses the action from the selected tab's name and advances a progress bar once per
' layout.
Imports DotNetSupp
Imports Teigha.DatabaseServices
Imports C3DApp = Bricscad.ApplicationServices.Application
Public Class LyoBatchProc

#Region "Declarations"
    ''' <summary>
    ''' Handles from the most recent pick, replaced on every pick and read only by the ObjCpy branch
    ''' of Process.
    ''' </summary>
    Dim HndCol As New List(Of Long)
    ''' <summary>
    ''' Key handed to the help viewer by ShoHlp_Click.
    ''' </summary>
    Dim ObjKey As String = "LyoBatPrc"
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Rebuilds the attribute grid with one row per tag and that tag's default value; Process later
    ''' reads these rows, possibly edited, as the values for the inserted block.
    ''' </summary>
    Private Sub BlkNam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkNam.SelectedIndexChanged
        Dim BlkAtl As List(Of String)
        Dim AttNam, AttStr As String
        BlkAtl = GenOther.BlockAttrTagsX(BlkNam.Text)
        AttGrd.Rows.Clear()
        For Each CurTag As String In BlkAtl
            AttNam = CurTag
            AttStr = GenOther.BlockAttrDefaultX(BlkNam.Text, AttNam)
            AttGrd.Rows.Add(AttNam, AttStr)
        Next
    End Sub
    Private Sub CpySel_Click(sender As Object, e As EventArgs) Handles CpySel.Click
        ' One-element filter pair: DXF group code 0 (entity type) with the wildcard "*", so
        ' objects of any type can be picked.
        Dim ObjSel(0) As Short
        Dim ObjStr(0) As String

        ' The form is hidden so the user can pick in the drawing, and it is shown again at the end
        ' whether or not anything was picked.
        SupExtEditor.FormHide(SupExtEditor.ActEdt(), Me, False)
        ObjSel(0) = 0
        ObjStr(0) = "*"
        HndCol = (AcdApp.PmtGetSelection("DS> Select Objects ...", ObjSel, ObjStr))
        ' An empty pick still replaces HndCol, but it leaves the layout checks as they were.
        If HndCol.Count > 0 Then
            CpyRes.Text = "(" & HndCol.Count().ToString() & ") Objects Selected"
            ' CTAB holds the current layout's name; Model and the current layout are unchecked,
            ' case-insensitively, and all others are checked as copy targets.
            Dim ActLyo As String = C3DApp.GetSystemVariable("CTAB")
            For LopCtr As Short = 0 To LyoLst.Items.Count - 1
                If LyoLst.Items.Item(LopCtr).ToString.ToUpper = "MODEL" Then
                    LyoLst.SetItemChecked(LopCtr, False)
                ElseIf LyoLst.Items.Item(LopCtr).ToString.ToUpper = ActLyo.ToUpper Then
                    LyoLst.SetItemChecked(LopCtr, False)
                Else
                    LyoLst.SetItemChecked(LopCtr, True)
                End If
            Next
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt(), Me, False)
    End Sub
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set at the end of Load, lets this fire even when a child control has focus.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim FrmStr As Control
        Dim AllNam As List(Of String)

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then
            FrmStr = Me
            GenForms.SetDark(FrmStr, AppSupport.AppUseBlu)
        End If

        ' The layout names are read inside a transaction, which is committed once they are in the
        ' list.
        Using CurTrn As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()
            AllNam = SupExtEditor.LayoutList(SupExtEditor.ActEdt())
            LyoLst.Items.AddRange(AllNam.ToArray())
            CurTrn.Commit()
        End Using

        ' New items start unchecked, so Model stays unchecked while every other layout is checked.
        For LopCtr As Short = 0 To LyoLst.Items.Count - 1
            If LyoLst.Items.Item(LopCtr).ToString.ToUpper <> "MODEL" Then
                LyoLst.SetItemChecked(LopCtr, True)
            End If
        Next

        'Init General
        BlkLst.Items.AddRange(GenOther.BlockListX(False, False).ToArray())
        BlkNam.SelectedIndex = IIf(BlkNam.Items.Count > 0, 0, -1)

        'Init Block
        BlkNam.Items.AddRange(GenOther.BlockListX(False, False).ToArray())
        ' Setting index 0 raises SelectedIndexChanged, which fills the attribute grid for the
        ' first block.
        BlkNam.SelectedIndex = IIf(BlkNam.Items.Count > 0, 0, -1)
        BlkLay.Items.AddRange(GenOther.LayerListX(False).ToArray())
        BlkLay.SelectedIndex = IIf(BlkLay.Items.Count > 0, 0, -1)

        'Init Images
        ImgNam.Items.AddRange(GenOther.RasterListX(False).ToArray())
        ImgNam.SelectedIndex = IIf(ImgNam.Items.Count > 0, 0, -1)
        ImgLay.Items.AddRange(GenOther.LayerListX(False).ToArray())
        ImgLay.SelectedIndex = IIf(ImgLay.Items.Count > 0, 0, -1)

        Me.KeyPreview = True
    End Sub
    Private Sub Process_Click(sender As Object, e As EventArgs) Handles Process.Click
        Dim CurTab As String
        Dim PerDon As Object
        Dim CurLyo As String

        ' The tab's Name picks the branch; a name that matches no branch does nothing, but the
        ' progress still advances.
        CurTab = Me.TabCon.SelectedTab.Name
        For LopCtr As Integer = 0 To LyoLst.Items.Count - 1
            If LyoLst.GetItemChecked(LopCtr) Then
                CurLyo = LyoLst.Items(LopCtr)
                Select Case CurTab
                    Case "BlkDel"
                        'Delete Selected Blocks
                        Dim CurDbs As Database = C3DApp.DocumentManager.MdiActiveDocument.Database
                        Dim BlkTbl As BlockTable
                        Dim TblID As ObjectId
                        Dim BlkRcd As BlockTableRecord
                        Dim LytObj As Teigha.DatabaseServices.Layout
                        Dim EntID As ObjectId
                        Dim BlkRef As BlockReference
                        Dim BlkDef As BlockTableRecord
                        Dim AttObj As ObjectId
                        Dim AttRef As AttributeReference

                        Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
                            TblID = CurDbs.BlockTableId
                            BlkTbl = TblID.GetObject(OpenMode.ForRead)
                            ' Walks every block table record and acts on each layout record whose
                            ' layout name is among the checked items, rather than using CurLyo.
                            For Each TblID In BlkTbl
                                BlkRcd = CurTrn.GetObject(TblID, OpenMode.ForRead)
                                If BlkRcd.IsLayout = True Then
                                    LytObj = CurTrn.GetObject(BlkRcd.LayoutId, OpenMode.ForRead)
                                    If (LyoLst.CheckedItems.Contains(LytObj.LayoutName)) Then
                                        For Each EntID In BlkRcd
                                            ' The trailing True opens entities even on locked
                                            ' layers; the same flag is used for the definition and
                                            ' the attributes.
                                            Using CurEnt As Entity = CurTrn.GetObject(EntID, OpenMode.ForRead, False, True)
                                                If TypeOf CurEnt Is BlockReference Then
                                                    BlkRef = CurEnt
                                                    BlkDef = CurTrn.GetObject(BlkRef.BlockTableRecord, OpenMode.ForRead, False, True)
                                                    ' BlkLst is the list of block names whose references
                                                    ' are to be erased.
                                                    If (BlkLst.SelectedItems.Contains(BlkDef.Name)) Then
                                                        'There are Attributes
                                                        'Then They Must Be Deleted First
                                                        If BlkRef.AttributeCollection.Count > 0 Then
                                                            For Each AttObj In BlkRef.AttributeCollection
                                                                ' Each attribute is opened for write on its own
                                                                ' because its owner reference is still open only for
                                                                ' read.
                                                                AttRef = CurTrn.GetObject(AttObj, OpenMode.ForWrite, False, True)
                                                                AttRef.Erase()
                                                            Next
                                                        End If
                                                        'Erase The Block
                                                        BlkRef.UpgradeOpen()
                                                        BlkRef.Erase()
                                                    End If
                                                End If
                                            End Using
                                        Next
                                    End If
                                End If
                            Next
                            ' Without the commit, disposing the transaction would roll back every
                            ' erase made here.
                            CurTrn.Commit()
                        End Using
                    Case "BlkIns"
                        'Insert Batch Lot of Blocks
                        Dim NewIns As GenTypeDef.DsInsertX

                        NewIns = Nothing
                        NewIns.BlkNam = BlkNam.Text
                        ' The text box strings are converted implicitly, so text that is not
                        ' numeric throws here; the single scale box is applied to X, Y and Z
                        ' alike.
                        NewIns.InsPnt.X = BlkHor.Text
                        NewIns.InsPnt.Y = BlkVer.Text
                        NewIns.Scale = New GenTypeDef.PointXYZ(BlkScl.Text, BlkScl.Text, BlkScl.Text)
                        ' Rotation is typed in degrees and stored in radians, e.g. 90 becomes
                        ' about 1.5708.
                        NewIns.Rotate = GenMath.Deg2Rad(CDbl(BlkRot.Text))
                        NewIns.Layer = BlkLay.Text

                        Dim MapBlk As New Dictionary(Of String, String)
                        Dim AttTag As String
                        Dim AttStr As String
                        ' Builds the tag-to-value map from the grid; Dictionary.Add throws if two
                        ' rows carry the same tag.
                        For LopCtr1 As Int16 = 0 To AttGrd.RowCount - 1
                            AttTag = AttGrd.Item(0, LopCtr1).Value
                            AttStr = AttGrd.Item(1, LopCtr1).Value
                            MapBlk.Add(AttTag, AttStr)
                        Next LopCtr1

                        GenOther.InsertAddX(CurLyo, NewIns, MapBlk)

                    Case "ImgIns"
                        'Insert Batch Lot of Images
                        Dim NewImg As New GenTypeDef.DsImageX
                        ' The raster name shown in the list is resolved to a full file name before
                        ' insertion.
                        NewImg.ImgFil = GenOther.RasterFullNameX(ImgNam.Text)
                        NewImg.InsPnt.X = ImgHor.Text
                        NewImg.InsPnt.Y = ImgVer.Text
                        NewImg.Scale = ImgScl.Text
                        NewImg.Rotate = GenMath.Deg2Rad(CDbl(ImgRot.Text))
                        NewImg.Layer = ImgLay.Text

                        GenOther.ImageAddX(CurLyo, NewImg)

                    Case "ObjCpy"
                        'Copy Objects to Layouts
                        If HndCol.Count() > 0 Then
                            ' Each stored handle is cloned into the layout being processed, so N
                            ' handles over L checked layouts give N×L clones.
                            For Each ObjHnd As Long In HndCol
                                GenOther.ObjCloneX(ObjHnd, CurLyo)
                            Next
                        End If

                End Select
            End If
            ' The percentage counts every list item, checked or not; e.g. with 4 layouts, the
            ' second item (LopCtr 1) gives 2/4×100 = 50, and the last gives 100.
            PerDon = (LopCtr + 1) / LyoLst.Items.Count() * 100
            ProBar.Value = PerDon
            ProLbl.Text = PerDon.ToString() + "%"
        Next
    End Sub
    Private Sub SelAll_Click(sender As Object, e As EventArgs) Handles SelAll.Click
        For LopCtr As Short = 0 To LyoLst.Items.Count - 1
            ' Leaves Model's check state untouched, while SelNon below clears every item, Model
            ' included.
            If LyoLst.Items.Item(LopCtr).ToString.ToUpper <> "MODEL" Then
                LyoLst.SetItemChecked(LopCtr, True)
            End If
        Next
    End Sub
    Private Sub SelNon_Click(sender As Object, e As EventArgs) Handles SelNon.Click
        For LopCtr As Short = 0 To LyoLst.Items.Count - 1
            LyoLst.SetItemChecked(LopCtr, False)
        Next
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub
#End Region

End Class
