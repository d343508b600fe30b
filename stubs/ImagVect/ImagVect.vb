' imagvect.exe picture outfile: the stand-in for the outside vectorizer that ZalvaVio starts beside
' itself (ImgVecSng, ImgVecMul, the PDF import's Vectorize step). It traces the outlines of the
' picture's dark pixels (grey under half, not transparent) along the pixel edges and writes each as a
' closed polyline, one a line: its corners "x,y" parted by spaces, in pixel units, y up from the
' picture's lower left corner. It writes no file when the picture has no dark pixel.
Friend Module ImagVect
  Function Main(Args() As String) As Integer
    Dim Out As New Dictionary(Of Point, List(Of Point))
    ' read through a stream: Mono's file access takes a path with \ (MONO_IOMAP), GDI+'s own does not
    Using Stm As New IO.FileStream(Args(0), IO.FileMode.Open, IO.FileAccess.Read), Bmp As New Bitmap(Stm)
      Dim Hgt As Integer = Bmp.Height
      Dim Drk(Bmp.Width + 1, Hgt + 1) As Boolean 'pixel x,y at x+1,y+1: a frame of light pixels
      For y As Integer = 0 To Hgt - 1
        For x As Integer = 0 To Bmp.Width - 1
          Dim Clr As Color = Bmp.GetPixel(x, y)
          Drk(x + 1, y + 1) = Clr.A >= 128 AndAlso CInt(Clr.R) + Clr.G + Clr.B < 384
        Next
      Next
      ' each edge between a dark and a light pixel, the dark one on its left
      Dim AddEdge = Sub(Beg As Point, Fin As Point)
                      If Not Out.ContainsKey(Beg) Then Out(Beg) = New List(Of Point)
                      Out(Beg).Add(Fin)
                    End Sub
      For y As Integer = 0 To Hgt - 1
        For x As Integer = 0 To Bmp.Width - 1
          If Not Drk(x + 1, y + 1) Then Continue For
          Dim Bot As Integer = Hgt - y - 1, Top As Integer = Hgt - y
          If Not Drk(x + 1, y + 2) Then AddEdge(New Point(x, Bot), New Point(x + 1, Bot))
          If Not Drk(x + 2, y + 1) Then AddEdge(New Point(x + 1, Bot), New Point(x + 1, Top))
          If Not Drk(x + 1, y) Then AddEdge(New Point(x + 1, Top), New Point(x, Top))
          If Not Drk(x, y + 1) Then AddEdge(New Point(x, Top), New Point(x, Bot))
        Next
      Next
    End Using
    ' edges joined into loops, turning left where two go on (regions that touch at a corner stay apart)
    Dim Lines As New List(Of String)
    While Out.Count > 0
      Dim Beg As Point = Out.Keys.First, Cur As Point = Beg, Dir As New Size(0, 0)
      Dim Pts As New List(Of Point)
      Do
        Pts.Add(Cur)
        Dim Nxt As Point = Out(Cur).OrderByDescending(Function(p) (p.Y - Cur.Y) * Dir.Width + (Cur.X - p.X) * Dir.Height).First
        Out(Cur).Remove(Nxt)
        If Out(Cur).Count = 0 Then Out.Remove(Cur)
        Dir = New Size(Nxt.X - Cur.X, Nxt.Y - Cur.Y) : Cur = Nxt
      Loop Until Cur = Beg
      ' corners only: a point halfway between its neighbours is on a straight run
      Dim Cnt As Integer = Pts.Count
      Lines.Add(String.Join(" ", Enumerable.Range(0, Cnt).Where(Function(i) Pts(i).X * 2 <> Pts((i + Cnt - 1) Mod Cnt).X + Pts((i + 1) Mod Cnt).X OrElse
                                                               Pts(i).Y * 2 <> Pts((i + Cnt - 1) Mod Cnt).Y + Pts((i + 1) Mod Cnt).Y).Select(Function(i) Pts(i).X & "," & Pts(i).Y)))
    End While
    If Lines.Count > 0 Then IO.File.WriteAllLines(Args(1), Lines)
    Return 0
  End Function
End Module
