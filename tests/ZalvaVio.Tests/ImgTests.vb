Imports System.Reflection
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

' The test project has no reference to System.Windows.Forms or System.Drawing: the dialogs, their
' controls and bitmaps are reached late-bound (Option Strict Off).
Public Class ImgTests
  Private Const Drw As String = ", System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
  Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

  ''' <summary>A dialog of the plug-in, made (not shown) as its command makes it.</summary>
  Private Shared Function Dialog(Name As String) As Object
    Return Activator.CreateInstance(GetType(AppSupport).Assembly.GetType("ZalvaVio." & Name))
  End Function

  ''' <summary>A dialog's control or private field, by name.</summary>
  Private Shared Function Ctl(Frm As Object, Name As String) As Object
    Dim Prp As PropertyInfo = Frm.GetType.GetProperty(Name, Any)
    If Prp IsNot Nothing Then Return Prp.GetValue(Frm)
    Return Frm.GetType.GetField(Name, Any).GetValue(Frm)
  End Function

  ''' <summary>Runs a dialog's private method.</summary>
  Private Shared Sub Run(Frm As Object, Name As String, ParamArray Args() As Object)
    Frm.GetType.GetMethod(Name, Any).Invoke(Frm, Args)
  End Sub

  ''' <summary>A small PNG file of the pixels given, one string per row: R red, B blue, others white.</summary>
  Private Shared Function ImageFile(ParamArray Rows() As String) As String
    Dim Fil As String = Path.Combine(Path.GetTempPath, "a10img" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".png")
    Dim ClrTyp As Type = Type.GetType("System.Drawing.Color" & Drw)
    Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Rows(0).Length, Rows.Length)
    For y As Integer = 0 To Rows.Length - 1
      For x As Integer = 0 To Rows(y).Length - 1
        Bmp.SetPixel(x, y, ClrTyp.GetProperty(If(Rows(y)(x) = "R"c, "Red", If(Rows(y)(x) = "B"c, "Blue", "White"))).GetValue(Nothing))
      Next
    Next
    Bmp.Save(Fil)
    Bmp.Dispose()
    Return Fil
  End Function

  Private Shared Function BlockRefs(Dwg As Drawing, BlkNam As String) As List(Of BlockReference)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead)
      Dim Btr As BlockTableRecord = Tr.GetObject(Bt(BlkNam), OpenMode.ForRead)
      Return (From Id As ObjectId In Btr Select Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of BlockReference).ToList
    End Using
  End Function

  ''' <summary>ImgBndBlk: the picture becomes a block of pixel squares; a run of equal pixels, two rows deep, is one scaled square.</summary>
  <Fact>
  Public Sub BindSingleMakesBlockOfMergedPixels()
    Dim Dwg As New Drawing
    Dim Frm As Object = Dialog("ImgBindSng")
    Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Ctl(Frm, "OptMth").SelectedIndex = 0
    Ctl(Frm, "ColTol").SelectedIndex = 0
    Run(Frm, "ViewLoad", ImageFile("RRB", "RRW"))
    Ctl(Frm, "BlkFld").Text = "Pix"
    Dim Out As String = Drawing.Feed("", Sub() Run(Frm, "Accept_Click", Nothing, EventArgs.Empty))
    Frm.Dispose()
    Assert.Contains("Block Complete: 2 Objects", Out)
    Dim Refs As List(Of BlockReference) = BlockRefs(Dwg, "Pix")
    Assert.Equal(2, Refs.Count)
    Dim Red As BlockReference = Refs.Single(Function(r) r.Position = New Point3d(0, 0, 0))
    Assert.Equal(New Scale3d(2, 2, 1), Red.ScaleFactors)
    Assert.Equal(255, CInt(Red.Color.Red))
    Assert.Equal(New Scale3d(1, 1, 1), Refs.Single(Function(r) r.Position = New Point3d(2, 0, 0)).ScaleFactors)
  End Sub
End Class
