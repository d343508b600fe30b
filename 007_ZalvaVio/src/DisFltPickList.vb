' Shows a docked picklist for the active drawing: a checked list of layers for freezing or
' switching off, or a plain list of layouts, named views or UCS entries, chosen by the OptPop
' option. ListFill rebuilds the list from the active database. It runs on load, on an option
' change, on the refresh button, on document create, activate and destroy, on CLAYER or USERS5
' variable changes, and after LAYER, LAYOUT, VIEW or U end outside LISP. Checking a box writes the
' layer state back, and picking a list entry makes that layout, view or UCS current. Handlers
' attached in Load are detached in Disposed.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows

Imports DotNetSupp

Public Class DisFltPickList

    ''' <summary>
    ''' True from LispWillStart until LispEnded or LispCancelled, so commands run inside LISP do not
    ''' refresh the list after each one.
    ''' </summary>
    Dim LspAct As Boolean = False
    ''' <summary>
    ''' Raised by ListFill while it adds checked layer items, so any ItemCheck events fired by that
    ''' filling are not written back to the drawing.
    ''' </summary>
    Dim FilAct As Boolean

    ''' <summary>
    ''' Both LispCancelled and LispEnded go to LspEnded, so LspAct is cleared however the LISP run
    ''' stops; MainForm_Disposed detaches these same four handlers.
    ''' </summary>
    Private Sub AddDocEvents(ByVal Doc As Document)

        AddHandler Doc.CommandEnded, AddressOf AppCommandEnded
        AddHandler Doc.LispWillStart, AddressOf LspStarted
        AddHandler Doc.LispCancelled, AddressOf LspEnded
        AddHandler Doc.LispEnded, AddressOf LspEnded

    End Sub

    ''' <summary>
    ''' Command names are upper-cased before comparing, so "layer" or "Layer" ending outside LISP
    ''' both trigger a refill.
    ''' </summary>
    Private Sub AppCommandEnded(ByVal sender As Object,
     ByVal e As Bricscad.ApplicationServices.CommandEventArgs)

        If Not LspAct Then
            If e.GlobalCommandName.ToUpper = "LAYER" Or
             e.GlobalCommandName.ToUpper = "LAYOUT" Or
             e.GlobalCommandName.ToUpper = "VIEW" Or
             e.GlobalCommandName.ToUpper = "U" Then ListFill()
        End If

    End Sub

    ''' <summary>
    ''' A checked box means the layer is thawed (Layer Freeze) or on (Layer On/Off), matching how
    ''' ListFill sets the check state.
    ''' </summary>
    Private Sub ChkBox_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles ChkBox.ItemCheck

        If Not FilAct Then

            ' Checked and Indeterminate both count as checked; only Unchecked counts as unchecked.
            Dim NewChk As Boolean = (e.NewValue <> System.Windows.Forms.CheckState.Unchecked)
            ' The item text is the layer name, used below as the key into the layer table.
            Dim ItmNam As String = CType(ChkBox.Items(e.Index), String)

            Dim acCurDb As Database = Application.DocumentManager.MdiActiveDocument.
                Database

            Using Trn = acCurDb.TransactionManager.StartTransaction

                ' Open the Layer table for read
                Using acLyrTbl As LayerTable = acCurDb.LayerTableId.GetObject(OpenMode.ForRead)

                    ' Lock the document
                    Using Application.DocumentManager.MdiActiveDocument.LockDocument()
                        ' Open the Layer table record for write
                        Using acLyrTblRcd As LayerTableRecord = Trn.GetObject(acLyrTbl(ItmNam),
                            OpenMode.ForWrite)

                            ' The option strings must match the OptPop items added in
                            ' MainForm_Load exactly.
                            Select Case OptPop.Text
                                Case "Layer Freeze"

                                    If Not NewChk Then
                                        ' The current layer cannot be frozen, so instead of
                                        ' freezing it the check change is reverted and the box
                                        ' keeps matching the drawing.
                                        If acLyrTblRcd.ObjectId = acCurDb.Clayer Then
                                            e.NewValue = e.CurrentValue
                                        Else
                                        acLyrTblRcd.IsFrozen = True
                                        End If
                                    Else
                                        acLyrTblRcd.IsFrozen = False
                                    End If

                                Case "Layer On/Off"

                                    ' Checked gives IsOff False and unchecked gives IsOff True.
                                    acLyrTblRcd.IsOff = Not NewChk

                            End Select

                        End Using
                    End Using

                End Using

                ' Without the commit the write-opened layer change is not kept.
                Trn.Commit()

            End Using

            ' Regenerates so the freeze or on/off change shows in the drawing at once.
            ActEdt.Regen()

        End If

    End Sub

    Private Sub DocActivated(ByVal sender As Object,
    ByVal e As Bricscad.ApplicationServices.DocumentCollectionEventArgs)

        ListFill()

    End Sub

    Private Sub DocDestroyed(ByVal sender As Object,
    ByVal e As Bricscad.ApplicationServices.DocumentCollectionEventArgs)

        ListFill()

    End Sub

    Private Sub DocCreated(ByVal sender As Object,
     ByVal e As Bricscad.ApplicationServices.DocumentCollectionEventArgs)

        ' A new document gets a refreshed list and its own command and LISP handlers.
        ListFill()
        AddDocEvents(e.Document)

    End Sub

    Private Sub MainForm_Disposed(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles MyBase.Disposed


        RemoveHandler Application.DocumentManager.DocumentCreated,
         AddressOf Me.DocCreated
        RemoveHandler Application.DocumentManager.DocumentBecameCurrent,
         AddressOf Me.DocActivated
        RemoveHandler Application.DocumentManager.DocumentToBeDestroyed,
         AddressOf Me.DocDestroyed
        RemoveHandler Application.SystemVariableChanged, AddressOf SysVarChanged
        ' Only documents open at disposal are detached here; each was attached either in
        ' MainForm_Load or in DocCreated.
        For Each Doc As Document In Application.DocumentManager
            RemoveHandler Doc.CommandEnded, AddressOf AppCommandEnded
            RemoveHandler Doc.LispWillStart, AddressOf LspStarted
            RemoveHandler Doc.LispCancelled, AddressOf LspEnded
            RemoveHandler Doc.LispEnded, AddressOf LspEnded
        Next

    End Sub

    Private Sub MainForm_Load(ByVal sender As Object,
     ByVal e As System.EventArgs) Handles MyBase.Load

        ' Applies the dark form style when the editor reports a dark theme.
        If DarkTheme(ActEdt()) Then GenForms.SetDark(Me, AppUseBlu)

        AddHandler Application.DocumentManager.DocumentCreated,
         AddressOf Me.DocCreated
        AddHandler Application.DocumentManager.DocumentBecameCurrent,
         AddressOf Me.DocActivated
        AddHandler Application.DocumentManager.DocumentToBeDestroyed,
         AddressOf Me.DocDestroyed

        AddHandler Application.SystemVariableChanged, AddressOf SysVarChanged

        For Each Doc As Document In Application.DocumentManager
            AddDocEvents(Doc)
        Next

        ' These texts are the keys matched in ListFill, ChkBox_ItemCheck and
        ' LstBox_SelectedIndexChanged, so a renamed item must be renamed there too.
        OptPop.Items.Add("Layer States")
        OptPop.Items.Add("Layer Freeze")
        OptPop.Items.Add("Layer On/Off")
        OptPop.Items.Add("Layout List")
        OptPop.Items.Add("Named Views")
        OptPop.Items.Add("UCS List")

        ' Restores the option saved by OptPop_SelectedIndexChanged, falling back to "Layer Freeze"
        ' when nothing is stored.
        OptPop.Text = DotNetSupp.GenRegistry.
            RegGetValue("ZalvaVio", "PickList", "Option",
            "Layer Freeze")

        ListFill()

    End Sub

    Private Sub LspEnded(ByVal sender As Object, e As EventArgs)

        LspAct = False

    End Sub

    Private Sub LspStarted(ByVal sender As Object,
     ByVal e As LispWillStartEventArgs)

        LspAct = True
    End Sub


    ''' <summary>
    ''' Applies the picked entry to the active document; the entry names come from the same tables
    ''' ListFill read.
    ''' </summary>
    Private Sub LstBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstBox.SelectedIndexChanged

        Select Case OptPop.Text
            Case "Layer States"

            Case "Layout List"

                ' The selected text is a layout name as added by ListFill, so it can be assigned
                ' directly as the current layout.
                Using acLyMgr As LayoutManager = LayoutManager.Current
                    acLyMgr.CurrentLayout = LstBox.Text
                End Using

            Case "Named Views"
                Dim acCurDb As Database = Application.DocumentManager.MdiActiveDocument.Database

                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                    Using acViewTbl As ViewTable =
                     acTrans.GetObject(acCurDb.ViewTableId,
                     OpenMode.ForRead)

                        Dim acViewTblRcd As ViewTableRecord

                        ' Looks the view up by name in the view table and makes it the editor's
                        ' current view.
                        acViewTblRcd = acTrans.GetObject(acViewTbl(LstBox.Text), OpenMode.ForRead)

                        Application.DocumentManager.MdiActiveDocument.Editor.SetCurrentView(acViewTblRcd)

                    End Using
                End Using

            Case "UCS List"

                ' "*World*" is the entry ListFill appends after the named UCS records; it maps to
                ' the identity matrix, meaning the world system.
                If LstBox.Text = "*World*" Then

                    Dim MatIdn As Matrix3d = Matrix3d.Identity

                    Application.DocumentManager.MdiActiveDocument.Editor.CurrentUserCoordinateSystem = MatIdn

                Else

                    ' Make current Ucs active
                    Dim acCurDb As Database = Application.DocumentManager.MdiActiveDocument.Database

                    ' Start transaction
                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                        Using acUcsTbl As UcsTable = acTrans.GetObject(acCurDb.UcsTableId, OpenMode.ForRead)

                            Dim acUcsTblRcd As UcsTableRecord

                            acUcsTblRcd = acTrans.GetObject(acUcsTbl(LstBox.Text), OpenMode.ForRead)

                            ' Builds the matrix that carries the world axes onto the UCS origin
                            ' and axes, with Z taken as X cross Y. For example a UCS with origin
                            ' (10,0,0) and world-aligned axes gives a pure shift of 10 along X.
                            Dim matUcs As Matrix3d =
                            Matrix3d.AlignCoordinateSystem(Point3d.Origin, Vector3d.XAxis,
                            Vector3d.YAxis, Vector3d.ZAxis, acUcsTblRcd.Origin, acUcsTblRcd.XAxis,
                             acUcsTblRcd.YAxis, acUcsTblRcd.XAxis.CrossProduct(acUcsTblRcd.YAxis))

                            Application.DocumentManager.MdiActiveDocument.Editor.CurrentUserCoordinateSystem = matUcs

                        End Using
                    End Using
                End If

        End Select

    End Sub

    ''' <summary>
    ''' SetupMid picks and clears the visible control first, so each call replaces the list rather
    ''' than appending to it.
    ''' </summary>
    Private Sub ListFill()

        Select Case OptPop.Text
            Case "Layer Freeze", "Layer On/Off"

                ' Set before any item is added and cleared after the loop, so ChkBox_ItemCheck
                ' ignores the checks made here.
                FilAct = True

                SetupMid("C")

                Dim acCurDb As Database = Application.DocumentManager.MdiActiveDocument.
                    Database

                Using Trn = acCurDb.TransactionManager.StartTransaction

                    ' Open the Layer table for read
                    Using acLyrTbl As LayerTable = acCurDb.LayerTableId.GetObject(OpenMode.ForRead)

                        ' Each record in the layer table becomes one item, in table order.
                        For Each acObjId As ObjectId In acLyrTbl

                            Dim acLyrTblRec As LayerTableRecord
                            acLyrTblRec = Trn.GetObject(acObjId, OpenMode.ForRead)

                            If OptPop.Text = "Layer Freeze" Then

                                ' Checked means not frozen, the same meaning ChkBox_ItemCheck uses
                                ' when writing back.
                                ChkBox.Items.Add(acLyrTblRec.Name, Not acLyrTblRec.IsFrozen)

                            Else

                                ' Checked means the layer is on.
                                ChkBox.Items.Add(acLyrTblRec.Name, Not acLyrTblRec.IsOff)

                            End If

                        Next

                    End Using

                End Using

                FilAct = False

            Case "Layer States"

            Case "Layout List"

                SetupMid("L")

                Dim acCurDb As Database = Application.DocumentManager.MdiActiveDocument.Database

                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                    Using acBlkTbl As BlockTable = acCurDb.BlockTableId.GetObject(OpenMode.ForRead)

                        For Each acObjId As ObjectId In acBlkTbl

                            Dim acBlkTblRec As BlockTableRecord
                            acBlkTblRec = acTrans.GetObject(acObjId, OpenMode.ForRead)

                            ' Only layout block records (model and paper space) have a layout
                            ' object; its LayoutId gives the name shown.
                            If acBlkTblRec.IsLayout Then
                                Dim acLayout As Layout
                                acLayout = acTrans.GetObject(acBlkTblRec.LayoutId, OpenMode.ForRead)

                                LstBox.Items.Add(acLayout.LayoutName)

                            End If

                        Next
                    End Using
                End Using

            ' Uses its own database variable name because locals declared in Select Case branches
            ' share one procedure scope.
            Case "Named Views"

                SetupMid("L")

                Dim acCurDb1 As Database = Application.DocumentManager.MdiActiveDocument.Database

                Using acTrans As Transaction = acCurDb1.TransactionManager.StartTransaction()

                    Dim acViewTbl As ViewTable

                    acViewTbl =
                     acCurDb1.ViewTableId.GetObject(OpenMode.ForRead)

                    Dim acViewTblRcd As ViewTableRecord

                    For Each acObjId As ObjectId In acViewTbl

                        acViewTblRcd =
                          acTrans.GetObject(acObjId, OpenMode.ForRead)

                        LstBox.Items.Add(acViewTblRcd.Name)

                    Next

                End Using

            Case "UCS List"

                SetupMid("L")

                Dim acCurDb As Database = Application.DocumentManager.MdiActiveDocument.Database

                ' Start transaction
                Using acTrans As Transaction =
                     acCurDb.TransactionManager.StartTransaction()
                    Dim acUcsTbl As UcsTable =
                         acCurDb.UcsTableId.GetObject(OpenMode.ForRead)

                    For Each acObjId As ObjectId In acUcsTbl
                        Dim acUcsTblRcd As UcsTableRecord
                        acUcsTblRcd = acTrans.GetObject(acObjId, OpenMode.ForRead)

                        LstBox.Items.Add(acUcsTblRcd.Name)

                    Next

                End Using

                ' Added after the table records, so "*World*" is always the last UCS entry.
                LstBox.Items.Add("*World*")

        End Select

    End Sub

    ''' <summary>
    ''' Refills for the new option and stores it for the next MainForm_Load.
    ''' </summary>
    Private Sub OptPop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles OptPop.SelectedIndexChanged

        ListFill()
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "PickList", "Option", OptPop.Text)

    End Sub

    Private Sub RefBtn_Click(sender As Object, e As EventArgs) Handles RefBtn.Click

        ListFill()

    End Sub

    ''' <summary>
    ''' "C" shows the checked list and "L" the plain list; the shown control fills the space and is
    ''' cleared, while other values change nothing.
    ''' </summary>
    Private Sub SetupMid(ByVal CtrOpt As String)

        Select Case CtrOpt
            Case "C"
                LstBox.Visible = False
                LstBox.Dock = System.Windows.Forms.DockStyle.None
                ChkBox.Visible = True
                ChkBox.Dock = System.Windows.Forms.DockStyle.Fill
                ChkBox.Items.Clear()
            Case "L"
                ChkBox.Visible = False
                ChkBox.Dock = System.Windows.Forms.DockStyle.None
                LstBox.Visible = True
                LstBox.Dock = System.Windows.Forms.DockStyle.Fill
                LstBox.Items.Clear()

        End Select
    End Sub

    ''' <summary>
    ''' Refills whatever option is current when one of these variables changes.
    ''' </summary>
    Private Sub SysVarChanged(ByVal sender As Object,
     ByVal e As Bricscad.ApplicationServices.SystemVariableChangedEventArgs)

        If e.Name.ToUpper = "CLAYER" Then ListFill()
        ' InStr returns the match position, which is non-zero and so True whenever "USERS5"
        ' appears anywhere in the upper-cased name.
        If InStr(e.Name.ToUpper, "USERS5") Then ListFill()

    End Sub
End Class
