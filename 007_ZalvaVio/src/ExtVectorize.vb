''' <summary>
''' The reader of the vector file that the vectorizer (imagvect.exe, beside the plug-in) writes for an
''' image; ImgVecSng, ImgVecMul and PdfReader draw what it returns into a block.
''' </summary>
Public Module ExtVectorize
    ''' <summary>
    ''' The closed polylines of the vector file, one a line: its corners "x,y" parted by spaces, in
    ''' pixel units, y up from the image's lower left corner.
    ''' </summary>
    Public Function ReadVectFile(ByVal VctFil As String) As List(Of Object)
        ReadVectFile = New List(Of Object)
        For Each VctLin As String In IO.File.ReadAllLines(VctFil)
            ReadVectFile.Add(New GenTypeDef.DsPolylineX With {.VtxPts = VctLin.Split(" "c).Select(AddressOf GenTypeDef.STR2PNT).ToArray, .Closed = True})
        Next
    End Function
End Module
