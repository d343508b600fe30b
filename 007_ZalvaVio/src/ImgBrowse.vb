Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' The image link browser (palette of ImgLnkBro): the current drawing's image definitions with
''' their files, whether each file is found, and a relink of the selected one to another file.
''' </summary>
Public Class ImgBrowse

    Private ObjKey As String = "ImgLnkBro"

    ''' <summary>
    ''' Runs whenever another drawing becomes active, rebuilding the list for it.
    ''' </summary>
    Private Sub DocChanged(sender As Object, e As DocumentCollectionEventArgs)
        UpdateList()
    End Sub

    Private Sub MainForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
        UpdateList()
    End Sub

    Private Sub LnkRef_Click(sender As Object, e As EventArgs) Handles LnkRef.Click
        UpdateList()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' One row per definition of the drawing's image dictionary: name, Found or Missing, file. The
    ''' row's Tag holds the definition's id.
    ''' </summary>
    Private Sub UpdateList()
        LnkLst.Items.Clear()
        Dim CurDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        If CurDoc Is Nothing Then Exit Sub
        Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(CurDoc.Database)
        If DicOid.IsNull Then Exit Sub
        Using CurTrn As Transaction = CurDoc.Database.TransactionManager.StartTransaction
            Dim ImgDic As DBDictionary = CurTrn.GetObject(DicOid, OpenMode.ForRead)
            For Each DicEnt As DBDictionaryEntry In ImgDic
                Dim ImgDef As RasterImageDef = TryCast(CurTrn.GetObject(DicEnt.Value, OpenMode.ForRead), RasterImageDef)
                If ImgDef Is Nothing Then Continue For
                Dim LnkItm As New ListViewItem(DicEnt.Key)
                LnkItm.SubItems.Add(If(IO.File.Exists(ImgDef.SourceFileName), "Found", "Missing"))
                LnkItm.SubItems.Add(ImgDef.SourceFileName)
                LnkItm.Tag = ImgDef.ObjectId
                LnkLst.Items.Add(LnkItm)
            Next
            CurTrn.Commit()
        End Using
    End Sub

    Private Sub LnkSet_Click(sender As Object, e As EventArgs) Handles LnkSet.Click
        If LnkLst.SelectedItems.Count = 0 Then Exit Sub
        Using OpnDlg As New OpenFileDialog
            OpnDlg.Filter = GenImage.ImageFilters
            OpnDlg.Title = "Select Image File"
            If OpnDlg.ShowDialog = DialogResult.OK Then Relink(OpnDlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Points the selected definition at the file, so every image of it shows that file.
    ''' </summary>
    Private Sub Relink(FilNam As String)
        Dim CurDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Using CurLck As DocumentLock = CurDoc.LockDocument
            Using CurTrn As Transaction = CurDoc.Database.TransactionManager.StartTransaction
                Dim ImgDef As RasterImageDef = CurTrn.GetObject(CType(LnkLst.SelectedItems(0).Tag, ObjectId), OpenMode.ForWrite)
                ImgDef.SetBitmap(FilNam)
                CurTrn.Commit()
            End Using
        End Using
        UpdateList()
    End Sub

End Class
