''' <summary>
''' The reader of the vector file that the outside vectorizer (imagvect.exe, beside the plug-in)
''' writes for an image; PdfReader draws what it returns.
''' </summary>
Public Module ExtVectorize
    ''' <summary>
    ''' The objects of the vector file. The vectorizer and the form of its file are not to be had
    ''' here, so the file is not read.
    ''' </summary>
    Public Function ReadVectFile(ByVal VctFil As String) As List(Of Object)
        Throw New NotSupportedException("The vector file of imagvect.exe cannot be read here: " & VctFil)
    End Function
End Module
