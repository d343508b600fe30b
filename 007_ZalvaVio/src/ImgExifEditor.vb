Imports System.Drawing.Imaging
Imports DotNetSupp

''' <summary>
''' Shows the Exif tags of a picture file and writes back the edited text (ASCII) tags. Other tag
''' types are shown read-only.
''' </summary>
Public Class ImgExifEditor

    Private ObjKey As String = "ImgExiEdt"
    Private ImgFil As String = ""

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub FilLod_Click(sender As Object, e As EventArgs) Handles FilLod.Click
        Using OpnDlg As New OpenFileDialog
            OpnDlg.Filter = "Exif Images (*.jpg;*.tif)|*.jpg;*.jpeg;*.tif;*.tiff"
            OpnDlg.Title = "Select Image File"
            If OpnDlg.ShowDialog = DialogResult.OK Then TagsLoad(OpnDlg.FileName)
        End Using
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    End Sub

    ''' <summary>
    ''' One row per tag: id (hex), name where known, value. The picture is read from a copy in memory
    ''' so its file stays free for the save.
    ''' </summary>
    Private Sub TagsLoad(FilNam As String)
        TagGrd.Rows.Clear()
        ImgFil = FilNam
        FilTxt.Text = FilNam
        Using ImgObj As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(FilNam)))
            For Each PrpItm As PropertyItem In ImgObj.PropertyItems
                Dim RowIdx As Integer = TagGrd.Rows.Add(PrpItm.Id.ToString("X4"), TagName(PrpItm.Id), TagValue(PrpItm))
                TagGrd.Rows(RowIdx).Tag = PrpItm.Id
                ' Only text tags (type 2) are edited.
                TagGrd.Rows(RowIdx).ReadOnly = PrpItm.Type <> 2
            Next
        End Using
        Accept.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the text tags of the grid into the picture and saves it over its file in the same format.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        TagGrd.EndEdit()
        Dim ImgByt() As Byte = IO.File.ReadAllBytes(ImgFil)
        Using ImgObj As Image = Image.FromStream(New IO.MemoryStream(ImgByt))
            Dim ImgFmt As ImageFormat = ImgObj.RawFormat
            For Each GrdRow As DataGridViewRow In TagGrd.Rows
                Dim PrpItm As PropertyItem = ImgObj.GetPropertyItem(CInt(GrdRow.Tag))
                If PrpItm.Type <> 2 Then Continue For
                PrpItm.Value = System.Text.Encoding.ASCII.GetBytes(CStr(GrdRow.Cells(2).Value) & vbNullChar)
                PrpItm.Len = PrpItm.Value.Length
                ImgObj.SetPropertyItem(PrpItm)
            Next
            Using OutStm As New IO.FileStream(ImgFil, IO.FileMode.Create)
                ImgObj.Save(OutStm, ImgFmt)
            End Using
        End Using
        Me.Close()
    End Sub

    Private Function TagName(TagId As Integer) As String
        Select Case TagId
            Case &H10E : Return "ImageDescription"
            Case &H10F : Return "Make"
            Case &H110 : Return "Model"
            Case &H131 : Return "Software"
            Case &H132 : Return "DateTime"
            Case &H13B : Return "Artist"
            Case &H8298 : Return "Copyright"
            Case &H9003 : Return "DateTimeOriginal"
            Case &H9286 : Return "UserComment"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>Text tags as their text (without the closing zero), others as their bytes in hex.</summary>
    Private Function TagValue(PrpItm As PropertyItem) As String
        If PrpItm.Value Is Nothing Then Return ""
        If PrpItm.Type = 2 Then Return System.Text.Encoding.ASCII.GetString(PrpItm.Value).TrimEnd(vbNullChar)
        Return BitConverter.ToString(PrpItm.Value)
    End Function

End Class
