' Lets the user pick a block and one of its attribute tags, then inserts that block again and
' again at picked points, writing a counter into the tag that rises by a fixed step after each
' insert. The start, step, three scale factors and rotation are loaded from the registry when the
' form loads and saved back when it closes. Choosing a block refreshes the preview, the
' description and the tag list. Accept is enabled only when the chosen block has at least one tag.
#Region "Imports"

Imports DotNetSupp
Imports ZalvaVio.GenTypeDef

#End Region

Public Class BlkInsertIncr

#Region "Definitions"

#Region "Object name"

    ''' <summary>
    ''' Used both as the registry subkey for the saved settings and as the help topic key.
    ''' </summary>
    Const ObjKey As String = "BlkInsInc"

#End Region

#End Region

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        ' hide interface
        Me.Hide()
        ' define structure
        Dim con As New DsInsertX
        ' define block name
        con.BlkNam = BlkLst.Text
        ' define scale
        con.Scale = New PointXYZ(CDbl(SclHor.Text), CDbl(SclVer.Text), CDbl(SclElv.Text))
        ' define rotation
        con.Rotate = GenMath.Deg2Rad(CDbl(InsRot.Text))

        Dim EndExe As Boolean = False
        ' define tag value
        Dim conVal As Integer = CInt(BegVal.Text)
        ' Each pass asks for one insertion point, so the user keeps placing numbered copies until
        ' the prompt fails, for example when the pick is cancelled.
        While Not EndExe
            ' define location
            Dim Loc As String = "DS> Location for (" + conVal.ToString + "): "
            ' A False result ends the loop; otherwise the block is inserted at con.InsPnt with the
            ' current scale and rotation.
            If AcdApp.PmtGetPoint(Loc, New PointXYZ, con.InsPnt, False, False) Then
                ' define attributes
                Dim att As New Dictionary(Of String, String)
                ' Only the selected tag gets a value; with BegVal 5 and IncVal 2, the copies are
                ' tagged 5, 7, 9 and so on.
                att.Add(AttLst.Text, conVal.ToString)
                '  insert block
                GenOther.InsertAddX("", con, att)
                ' define increment
                conVal = conVal + CShort(IncVal.Text)
            Else
                EndExe = True
            End If
        End While

        ' close interface
        Me.Close()

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        ' close interface
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves the raw text boxes, so the next session starts from whatever was typed last; the block
    ''' and tag choices are not stored.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' update registry
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BegVal", BegVal.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IncVal", IncVal.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclHor", SclHor.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclVer", SclVer.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclElv", SclElv.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsRot", InsRot.Text)

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' verify dark theme
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppUseBlu)

        ' get default values from registry
        BegVal.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BegVal", "1")
        IncVal.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IncVal", "1")
        SclHor.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclHor", "1.0")
        SclVer.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclVer", "1.0")
        SclElv.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclElv", "1.0")
        InsRot.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsRot", "0.0")

        ' add list of inserted blocks to listbox
        BlkLst.Items.AddRange(GenOther.BlockListX(False, True).ToArray)
        ' select first element
        If BlkLst.Items.Count > 0 Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which fills the tag list and
            ' decides whether Accept is enabled.
            BlkLst.SelectedIndex = 0
        Else
            ' With no blocks in the drawing there is nothing to insert.
            Accept.Enabled = False
        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)

    End Sub

    Private Sub BlkLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkLst.SelectedIndexChanged

        ' get database
        Dim dbsDoc As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        ' The transaction is only read from; the preview icon is cloned so the form holds its own
        ' image.
        Using trnCur As Teigha.DatabaseServices.Transaction = dbsDoc.TransactionManager.StartTransaction
            Dim btbLib As Teigha.DatabaseServices.BlockTable = dbsDoc.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
            Dim blrBlk As Teigha.DatabaseServices.BlockTableRecord = SupExtDatabase.BlockRecByName(SupExtDatabase.ActDbs, Me.BlkLst.Text, Teigha.DatabaseServices.OpenMode.ForRead)
            ' update preview
            If Not blrBlk.PreviewIcon Is Nothing Then
                Me.PreImg.Image = CType(blrBlk.PreviewIcon.Clone, Drawing.Image)
                GenSystem.DoEvents()
            End If
            ' update comments
            Me.BlkDes.Text = blrBlk.Comments
            ' empty listbox
            Me.AttLst.Items.Clear()
            ' add attributes
            Me.AttLst.Items.AddRange(SupExtBlockRec.TagList(blrBlk).ToArray)
            ' Accept_Click writes to the selected tag, so a block without tags must not be
            ' accepted.
            If AttLst.Items.Count > 0 Then
                ' select first attribute
                Me.AttLst.SelectedIndex = 0
                Me.Accept.Enabled = True
            Else
                Me.Accept.Enabled = False
            End If
        End Using
        ' Lets the form repaint the new preview and lists before control returns.
        GenSystem.DoEvents()

    End Sub

End Class
