' The plug-in's own support module (written here, none of the parts holds it): hands the page
' that a report window (WebBrowser) shows to the clipboard, a spreadsheet or a document.
Imports System.IO
Imports System.Windows.Forms

Public Module SupExtWebBrowser

  ''' <summary>Puts the page shown on the clipboard, as HTML and as plain text.</summary>
  Public Sub SendToClipboard(ByVal WebWin As WebBrowser)
    Dim Htm As String = PageHtml(WebWin)
    Dim Dat As New DataObject
    Dat.SetData(DataFormats.Html, Htm)
    Dat.SetData(DataFormats.UnicodeText, PageText(Htm))
    Clipboard.SetDataObject(Dat, True)
  End Sub

  ''' <summary>Writes the page to a spreadsheet file (HTML that spreadsheets read) in the temporary folder and opens it.</summary>
  Public Sub SendToExcel(ByVal WebWin As WebBrowser)
    OpenPage(WebWin, ".xls")
  End Sub

  ''' <summary>Writes the page to a document file (HTML that word processors read) in the temporary folder and opens it.</summary>
  Public Sub SendToWord(ByVal WebWin As WebBrowser)
    OpenPage(WebWin, ".doc")
  End Sub

  ''' <summary>The grid's rows to a spreadsheet (bare calls on grids land here, beside the pages' SendToExcel).</summary>
  Public Sub SendToExcel(ByVal Grd As DataGridView, ByVal VisibleOnly As Boolean)
    DotNetSupp.GenDataGrid.SendToExcel(Grd, VisibleOnly)
  End Sub

  ''' <summary>The grid's rows to a document (bare calls on grids land here, beside the pages' SendToWord).</summary>
  Public Sub SendToWord(ByVal Grd As DataGridView, ByVal VisibleOnly As Boolean)
    DotNetSupp.GenDataGrid.SendToWord(Grd, VisibleOnly)
  End Sub

  Private Sub OpenPage(ByVal WebWin As WebBrowser, ByVal FilExt As String)
    Dim FilNam As String = Path.Combine(Path.GetTempPath, "Report " & Now.ToString("yyyyMMdd-HHmmss") & FilExt)
    File.WriteAllText(FilNam, PageHtml(WebWin))
    Process.Start(New ProcessStartInfo(FilNam) With {.UseShellExecute = True})
  End Sub

  ' The page's HTML: the file it shows when it was pointed at one, else its document text.
  Private Function PageHtml(ByVal WebWin As WebBrowser) As String
    If WebWin.Url IsNot Nothing AndAlso WebWin.Url.IsFile AndAlso File.Exists(WebWin.Url.LocalPath) Then Return File.ReadAllText(WebWin.Url.LocalPath)
    Return WebWin.DocumentText
  End Function

  Private Function PageText(ByVal Htm As String) As String
    Dim Txt As String = Text.RegularExpressions.Regex.Replace(Htm, "<(br|/tr|/p|/h\d)[^>]*>", vbCrLf, Text.RegularExpressions.RegexOptions.IgnoreCase)
    Txt = Text.RegularExpressions.Regex.Replace(Txt, "</t[dh]>", vbTab, Text.RegularExpressions.RegexOptions.IgnoreCase)
    Return Net.WebUtility.HtmlDecode(Text.RegularExpressions.Regex.Replace(Txt, "<[^>]+>", ""))
  End Function

End Module
