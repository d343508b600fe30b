' The educational-flag scan (DwgEduScn) and blocks on objects (BlkInsObj). Each
' dialog is made as its command makes it (behind the licence gate), its controls set and its
' button handlers called as a click calls them.
Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

Public Class DwgMoreTests
  Private Shared Function Ctl(Of T As Control)(Frm As Control, Nam As String) As T
    Return CType(Frm.Controls.Find(Nam, True).First, T)
  End Function
  Private Shared Sub Fire(Frm As Object, Handler As String)
    Frm.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Frm, EventArgs.Empty})
  End Sub

  ''' <summary>DwgEduScn: a folder of the stand-in's drawings holds none with the flag, a file that is no drawing is named unreadable; no folder gives the message.</summary>
  <Fact>
  Public Sub EduScanFindsNoFlag()
    Dim Dwg As New Drawing
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-eduscan")
    If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    Directory.CreateDirectory(Dir)
    For Each Nam As String In {"one.dwg", "two.dwg"}
      Using Db As New Database(True, True)
        Db.SaveAs(Path.Combine(Dir, Nam), DwgVersion.Current)
      End Using
    Next
    File.WriteAllText(Path.Combine(Dir, "bad.dwg"), "not a drawing")
    Using Frm As New DwgEduScan
      Frm.Show()
      Assert.Equal("No Valid Folder Designated", Drawing.MessageOf(Sub() Fire(Frm, "Accept_Click")))
      Ctl(Of TextBox)(Frm, "FolNam").Text = Dir
      Fire(Frm, "Accept_Click")
      Assert.Equal({"bad.dwg : Unreadable", "(0) Educational Drawings Found"}, Ctl(Of ListBox)(Frm, "ResLst").Items.Cast(Of String).ToArray)
    End Using
  End Sub

  ''' <summary>BlkInsObj: the chosen block goes in at a leader's tip and at a line's ends, scaled and turned as set; OK with nothing picked gives the message.</summary>
  <Fact>
  Public Sub InsertOnObjPlacesBlocks()
    Dim Dwg As New Drawing
    Dim LdrId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Mrk As New BlockTableRecord With {.Name = "MARK"}
      Bt.Add(Mrk)
      Mrk.AppendEntity(New Circle(Point3d.Origin, Vector3d.ZAxis, 0.5))
      Dim Ldr As New Leader
      Ldr.AppendVertex(New Point3d(30, 5, 0)) : Ldr.AppendVertex(New Point3d(35, 8, 0))
      LdrId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Ldr)
      Tr.Commit()
    End Using
    Using Frm As New BlkInsertOnObj
      Frm.Show() : System.Windows.Forms.Application.DoEvents()
      Assert.Equal("No Objects Selected", Drawing.MessageOf(Sub() Fire(Frm, "Accept_Click")))
      Drawing.Feed(Dwg.LineId.Handle.ToString & " " & LdrId.Handle.ToString & vbLf, Sub() Fire(Frm, "ObjSel_Click"))
      Ctl(Of RadioButton)(Frm, "InsBlk").Checked = True
      Ctl(Of ListBox)(Frm, "BlkLst").SelectedItem = "MARK"
      Ctl(Of TextBox)(Frm, "HorScl").Text = "2" : Ctl(Of TextBox)(Frm, "VerScl").Text = "2"
      Ctl(Of TextBox)(Frm, "RotAng").Text = "90"
      Drawing.Feed("", Sub() Fire(Frm, "Accept_Click"))
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Ins = Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of BlockReference).ToList
      Assert.Equal({New Point3d(0, 0, 0), New Point3d(10, 0, 5), New Point3d(30, 5, 0)}, Ins.Select(Function(b) b.Position).OrderBy(Function(p) p.X).ToArray)
      Assert.All(Ins, Sub(b)
                        Assert.Equal("MARK", b.Name)
                        Assert.Equal(2.0, b.ScaleFactors.Y, 6)
                        Assert.Equal(Math.PI / 2, b.Rotation, 6)
                      End Sub)
    End Using
  End Sub
End Class
