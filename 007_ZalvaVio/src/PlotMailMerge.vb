' Gathers settings for plotting a mail merge that matches rows of an external data table against
' attribute blocks in the active drawing. On load the form restores its plot options from the
' registry under key GenPltMrg and fills the block list with definition names of attributed
' inserts found in the current space; on closing it writes the same options back. Choosing a data
' source fills the table list, and selecting a table loads it into the grid and lists its columns
' as fields. FilNam carries the chosen file path from the open handler to the table handler.
Imports Bricscad.EditorInput

Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface

Imports DotNetSupp
Imports TD_Mgd.Interface

Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb

Imports Bricscad.ApplicationServices
Imports Bricscad.PlottingServices

Public _
Class PlotMailMerge
  ''' <summary>
  ''' Empty until a data source is chosen in TbrOpn_Click; TblLst_SelectedIndexChanged reads tables
  ''' from this path.
  ''' </summary>
  Private FilNam As String = ""
  ''' <summary>
  ''' Serves both as the registry subkey for saved options and as the help topic passed to ShowHelp.
  ''' </summary>
  Private ObjKey As String = "GenPltMrg"

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub FolSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolSel.Click
    Dim FolSelDlg As New FolderBrowserDialog
    FolSelDlg.Description = "Select Folder"
    FolSelDlg.ShowNewFolderButton = False
    ' The dialog starts at the current folder only when the text passes IsValid; otherwise it
    ' opens at its default location.
    If PltFol.Text.IsValid Then
      FolSelDlg.SelectedPath = PltFol.Text
    End If
    If FolSelDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
      PltFol.Text = FolSelDlg.SelectedPath
    End If
  End Sub

  Private Sub InsSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsSel.Click
    Dim PtoInp As New PromptEntityOptions(vbCrLf & "DS> Insert Object:")
    ' The reject message is set before the allowed class is added, the order the prompt options
    ' expect.
    PtoInp.SetRejectMessage(vbCrLf & "Select only INSERT objects !!!")
    PtoInp.AddAllowedClass(GetType(Teigha.DatabaseServices.BlockReference), True)
    Dim PtrNam As PromptEntityResult = ActEdt.GetEntity(PtoInp)
    If PtrNam.Status = PromptStatus.OK Then
      Using Tmgr As Transaction = _
        Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
        ' The picked reference is opened only to reach its definition, whose name becomes the
        ' block list text.
        Dim EntBlk As Teigha.DatabaseServices.BlockReference = _
          Tmgr.GetObject(PtrNam.ObjectId, OpenMode.ForRead)
        Dim BlkBtr As BlockTableRecord = _
          Tmgr.GetObject(EntBlk.BlockTableRecord, OpenMode.ForRead)
        BlkLst.Text = BlkBtr.Name
      End Using
    End If
  End Sub

  Private Sub MainForm_FormClosing(sender As Object, _
                                   e As System.Windows.Forms.FormClosingEventArgs) _
                                   Handles MyBase.FormClosing
    ' Values are stored under the same names Load reads back, so each option survives between
    ' sessions.
    RegPutValue("ZalvaVio", ObjKey, "PltFil", PltFil.Checked)
    RegPutValue("ZalvaVio", ObjKey, "PltFol", PltFol.Text)
    RegPutValue("ZalvaVio", ObjKey, "PltExt", PltExt.Text)
    RegPutValue("ZalvaVio", ObjKey, "PauSec", PauSec.Text)
    RegPutValue("ZalvaVio", ObjKey, "NumCpy", NumCpy.Text)
  End Sub

  Private Sub MainForm_Load(sender As Object, _
                            e As System.EventArgs) _
                            Handles MyBase.Load
    If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)
    ' Defaults when nothing is stored: plot to file, the temp folder, pdf, zero pause and one
    ' copy.
    PltFil.Checked = RegGetValue("ZalvaVio", ObjKey, "PltFil", True)
    PltFol.Text = RegGetValue("ZalvaVio", ObjKey, "PltFol", Path.GetTempPath())
    PltExt.Text = RegGetValue("ZalvaVio", ObjKey, "PltExt", "pdf")
    PauSec.Text = RegGetValue("ZalvaVio", ObjKey, "PauSec", "0")
    NumCpy.Text = RegGetValue("ZalvaVio", ObjKey, "NumCpy", "1")
    ' Loop through all BlockReferences looking for attributes...
    Dim BrcDbs As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
    Using Tm As Transaction = BrcDbs.TransactionManager.StartTransaction()
      Dim BtrCso As BlockTableRecord = Tm.GetObject(BrcDbs.CurrentSpaceId, OpenMode.ForRead)
      ' Only entities directly in the current space are scanned, not those nested inside other
      ' blocks.
      For Each ObjRid As ObjectId In BtrCso
        Dim DbsEnt As Teigha.DatabaseServices.Entity = Tm.GetObject(ObjRid, OpenMode.ForRead)
        If TypeOf (DbsEnt) Is BlockReference Then
          Dim BlkRef As BlockReference = DbsEnt
          If BlkRef.AttributeCollection.Count > 0 Then
            ' Passing False keeps erased definitions from being opened.
            Dim BtrRef As BlockTableRecord = Tm.GetObject(BlkRef.BlockTableRecord, OpenMode.ForRead, False)
            ' The Contains check lists each definition once, however many attributed inserts share
            ' it.
            If Not BlkLst.Items.Contains(BtrRef.Name) Then BlkLst.Items.Add(BtrRef.Name)
          End If
        End If
      Next
    End Using
  End Sub

  Private Sub PlotParameters_Shown(sender As Object, _
                                   e As EventArgs) _
                                   Handles Me.Shown
    ' Shown runs after Load, so the list is already filled; an empty list leaves Accept disabled.
    If BlkLst.Items.Count > 0 Then
      BlkLst.SelectedIndex = 0
    Else
      Accept.Enabled = False
      MsgBox("No inserts with attributes found", MsgBoxStyle.Exclamation, Text)
    End If
  End Sub

  Private Sub PltFil_CheckedChanged(sender As Object, e As System.EventArgs) Handles PltFil.CheckedChanged
    ' File output controls follow the check box, while pause and copy count are enabled only when
    ' it is cleared.
    PltFol.Enabled = PltFil.Checked
    FolSel.Enabled = PltFil.Checked
    PltFld.Enabled = PltFil.Checked
    PltExt.Enabled = PltFil.Checked
    PauSec.Enabled = Not PltFil.Checked
    NumCpy.Enabled = Not PltFil.Checked
  End Sub

  Private Sub TblLst_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TblLst.SelectedIndexChanged
    ' Clearing first keeps fields from the previously selected table out of the list.
    PltFld.Items.Clear()
    EchoString(ActEdt, "DS> Extracting Table ...", False)
    Dim DtsTbl As DataTable = DbGetDataTable(FilNam, TblLst.Text)
    EchoString(ActEdt, "DS> Extracting Table ... Done.", True)
    PrcGrd.SuspendLayout()
    ' Columns are cleared before rebinding so those generated for the previous table are removed.
    PrcGrd.Columns.Clear()
    PrcGrd.DataSource = DtsTbl
    For Each DgvCol As DataGridViewColumn In PrcGrd.Columns
      PltFld.Items.Add(DgvCol.Name)
      DgvCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
    Next
    PrcGrd.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
    PrcGrd.ResumeLayout()
    ' Selects the first column as the default field.
    PltFld.SelectedIndex = 0
    If Debugger.IsAttached Then PltFld.Text = "WellName"
  End Sub

  Private Sub TbrOpn_Click(sender As Object,
                           e As EventArgs) _
                           Handles TbrOpn.Click
    Dim DlgOpn As New OpenFileDialog
    DlgOpn.Filter = DbExtFilter()
    DlgOpn.Title = "Select Data Source"
    If DlgOpn.ShowDialog = DialogResult.OK Then
      FilNam = DlgOpn.FileName
      EchoString(ActEdt, "DS> Obtaining Tables ...", False)
      Dim LstTbl As List(Of String) = DbGetTableList(FilNam)
      EchoString(ActEdt, "DS> Obtaining Tables ... Done.", True)
      ' Setting SelectedIndex to zero raises TblLst_SelectedIndexChanged, which loads the first
      ' table into the grid.
      If LstTbl.Count > 0 Then
        TblLst.Items.Clear()
        TblLst.Enabled = True
        TblLst.Items.AddRange(LstTbl.ToArray)
        TblLst.SelectedIndex = 0
      Else
        TblLst.Enabled = False
      End If
    End If
  End Sub

  Private Sub ShoHlp_Click(sender As Object,
                           e As EventArgs) _
                           Handles ShoHlp.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub

End Class
