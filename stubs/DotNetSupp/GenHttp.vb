' Stand-in for the maker's support library DotNetSupp (not to be had): GenHttp, the web page
' frame that ZalvaVio's reports are written in.
Imports System.Globalization
Imports System.Net

Public Module GenHttp

    ''' <summary>
    ''' The start of an HTML page, up to the opened body, with the title and the body font.
    ''' </summary>
    Public Function WebHeader(ByVal Title As String, ByVal FontName As String, ByVal FontSize As Single) As String
        Return "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf &
               "<meta charset=""utf-8"">" & vbCrLf &
               "<title>" & WebUtility.HtmlEncode(Title) & "</title>" & vbCrLf &
               "<style>body, td, th { font-family: '" & FontName & "'; font-size: " &
               FontSize.ToString("0.#", CultureInfo.InvariantCulture) & "pt; } " &
               "table { border-collapse: collapse; } td, th { border: 1px solid #999; padding: 2px 4px; }</style>" & vbCrLf &
               "</head>" & vbCrLf & "<body>" & vbCrLf
    End Function

    ''' <summary>
    ''' The end of a page begun with WebHeader.
    ''' </summary>
    Public Function WebFooter() As String
        Return "</body>" & vbCrLf & "</html>" & vbCrLf
    End Function

End Module
