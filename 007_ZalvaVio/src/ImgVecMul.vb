Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Vectorizes several images of the drawing at once: each checked image is traced by the outside
''' vectorizer (imagvect.exe beside the plug-in), as PdfReader does, and its vectors are inserted as
''' a block over the image, at its place, size and angle.
''' </summary>
Public Class ImgVecMul

    Private ObjKey As String = "ImgVecMul"

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' Lists the drawing's images (model space) as "name (handle)"; the item's value is the image's id.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        ImgLst.Items.Clear()
        Using CurTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each EntOid As ObjectId In SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForRead)
                Dim RasImg As RasterImage = TryCast(CurTrn.GetObject(EntOid, OpenMode.ForRead), RasterImage)
                If RasImg IsNot Nothing Then ImgLst.Items.Add(New KeyValuePair(Of String, ObjectId)(RasImg.Name & " (" & RasImg.Handle.ToString & ")", EntOid), True)
            Next
            CurTrn.Commit()
        End Using
        ImgLst.DisplayMember = "Key"
    End Sub

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If ImgLst.CheckedItems.Count = 0 Then
            MsgBox("Nothing to do!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        Dim VecCnt As Integer = 0
        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Vectorizing: ", ImgLst.CheckedItems.Count)
        For Each ChkItm As KeyValuePair(Of String, ObjectId) In ImgLst.CheckedItems
            If ImageVectorize(ChkItm.Value) Then VecCnt += 1
            SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
        Next
        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Total of (" & VecCnt.ToString & ") images vectorized.", True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Traces one image; the vectors, drawn in pixel units, are inserted at the image's lower left
    ''' corner and scaled back to its drawing size. False when the vectorizer wrote nothing.
    ''' </summary>
    Private Function ImageVectorize(ImgOid As ObjectId) As Boolean
        Dim ImgFil As String, InsObj As New GenTypeDef.DsInsertX
        Using CurTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim RasImg As RasterImage = CurTrn.GetObject(ImgOid, OpenMode.ForRead)
            Dim RasDef As RasterImageDef = CurTrn.GetObject(RasImg.ImageDefId, OpenMode.ForRead)
            ImgFil = RasDef.ActiveFileName
            InsObj.InsPnt = GenTypeDef.P3D2XYZ(RasImg.Orientation.Origin)
            InsObj.Scale.X = RasImg.Orientation.Xaxis.Length / RasDef.Size.X
            InsObj.Scale.Y = RasImg.Orientation.Yaxis.Length / RasDef.Size.Y
            InsObj.Scale.Z = (InsObj.Scale.X + InsObj.Scale.Y) / 2.0
            InsObj.Rotate = RasImg.Rotation
            CurTrn.Commit()
        End Using
        Dim OutFil As String = IO.Path.GetTempPath & "tempvect.ivo"
        IO.File.Delete(OutFil)
        Using VecPrc As New Process
            VecPrc.StartInfo.UseShellExecute = False
            VecPrc.StartInfo.CreateNoWindow = True
            VecPrc.StartInfo.Arguments = GenStrings.InQuotes(ImgFil, """") & " " & GenStrings.InQuotes(OutFil, """")
            VecPrc.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
            VecPrc.StartInfo.FileName = "imagvect.exe"
            VecPrc.Start() : VecPrc.WaitForExit()
        End Using
        If Not IO.File.Exists(OutFil) Then Return False
        InsObj.BlkNam = GenOther.BlockAddAnonX()
        GenDrawObjs.DbDrawObjects(SupExtDatabase.ActDbs, InsObj.BlkNam, ExtVectorize.ReadVectFile(OutFil), "DSMW_XDATA")
        IO.File.Delete(OutFil)
        GenDrawObjs.DbDrawObjects(SupExtDatabase.ActDbs, "Model", New List(Of Object) From {InsObj}, "DSMW_XDATA")
        Return True
    End Function

End Class
