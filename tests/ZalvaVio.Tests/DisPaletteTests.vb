Imports Teigha.DatabaseServices
Imports System.Reflection
Imports System.Windows.Forms
Imports Bricscad.Windows
Imports ZalvaVio

''' <summary>The floating palettes (DisFlt*), each built as its command body builds it (a palette set holding the
''' control, shown) and worked through the control's own handlers, behind the licence gate.</summary>
Public Class DisPaletteTests

  ''' <summary>What the command body does: a palette set with the control on its tab, shown.</summary>
  Private Shared Function Palette(Name As String, TabNam As String, Ctl As Control) As PaletteSet
    Dim Pal As New PaletteSet(Name, Guid.NewGuid)
    Pal.Add(TabNam, Ctl)
    Pal.MinimumSize = New System.Drawing.Size(200, 100)
    Pal.Visible = True
    Return Pal
  End Function

  ''' <summary>A click as the user makes it (the control's own OnClick).</summary>
  Private Shared Sub Click(Ctl As Control)
    GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Ctl, {EventArgs.Empty})
  End Sub

  Private Shared Function Fld(Of T)(Frm As Object, Name As String) As T
    Return CType(Frm.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Frm), T)
  End Function

  Private Shared Function Osmode() As Integer
    Return CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("OSMODE"))
  End Function

  ''' <summary>DisFltNum: keys type a number on the command line, B takes back a key and E enters the line.</summary>
  <Fact>
  Public Sub NumPadTypesNumber()
    Dim D As New Drawing
    Dim P As New DisFltNumPad
    Using Pal As PaletteSet = Palette("DisFltNum", "NumPad", P)
      Dim Out As String = Drawing.Queued(Sub()
                                  For Each Key As String In {"N1", "N2", "ND", "N7", "NB", "N5", "NE"}
                                    Click(Fld(Of Button)(P, Key))
                                  Next
                                End Sub)
      Assert.Contains("Command: 12.5" & vbLf, Out.Replace(vbCr, ""))
    End Using
  End Sub

  ''' <summary>DisFltKey: the keyboard's keys type on the command line; Back and Enter act as on the number pad.</summary>
  <Fact>
  Public Sub KeyboardTypesLine()
    Dim D As New Drawing
    Dim P As New DisFltKeyboard
    Using Pal As PaletteSet = Palette("DisFltKey", "Keyboard", P)
      Dim Keys As Control.ControlCollection = Fld(Of FlowLayoutPanel)(P, "KeyPnl").Controls
      Dim Out As String = Drawing.Queued(Sub()
                                  For Each Key As String In {"Z", "X", "Back", "W", "Enter"}
                                    Click(Keys.Cast(Of Button).First(Function(B) B.Text = Key))
                                  Next
                                End Sub)
      Assert.Contains("Command: ZW" & vbLf, Out.Replace(vbCr, ""))
    End Using
  End Sub

  ''' <summary>DisFltRel: the distance typed and a direction key enter @distance&lt;angle.</summary>
  <Fact>
  Public Sub RelativeEntersPolarPoint()
    Dim D As New Drawing
    Dim P As New DisFltRelative
    Using Pal As PaletteSet = Palette("DisFltRel", "Relative", P)
      Fld(Of TextBox)(P, "DisTxt").Text = "3"
      Dim Btn As Button = Fld(Of FlowLayoutPanel)(P, "DirPnl").Controls.Cast(Of Button).First(Function(B) CInt(B.Tag) = 225)
      Assert.Contains("Command: @3<225", Drawing.Queued(Sub() Click(Btn)))
    End Using
  End Sub

  ''' <summary>DisFltOsn: Select All sets every mode, the toggle suspends snapping (bit 16384) keeping the modes, and a
  ''' memory slot brings back what it stored after Clear All.</summary>
  <Fact>
  Public Sub OsnapsToggleAndMemory()
    Dim D As New Drawing
    Dim P As New DisFltOsnaps
    Using Pal As PaletteSet = Palette("DisFltOsn", "Osnaps", P)
      Click(P.SelAll)
      Assert.Equal(16383, Osmode)
      Click(Fld(Of Control)(P, "OsnTog"))
      Assert.Equal(32767, Osmode)
      Click(P.MemSto1)
      Click(P.ClrAll)
      Assert.Equal(16384, Osmode)
      Click(P.MemRec1)
      Assert.Equal(32767, Osmode)
      Click(Fld(Of Control)(P, "OsnTog"))
      Assert.Equal(16383, Osmode)
    End Using
  End Sub

  ''' <summary>DisFltPik: on "Layout List" the drawing's layouts are listed, and choosing one makes it current.</summary>
  <Fact>
  Public Sub PickListSwitchesLayout()
    Dim D As New Drawing
    Dim P As New DisFltPickList
    Using Pal As PaletteSet = Palette("DisFltPik", "Picklist", P)
      Fld(Of ComboBox)(P, "OptPop").Text = "Layout List"
      Dim Lst As ListBox = Fld(Of ListBox)(P, "LstBox")
      Assert.Contains("Layout1", Lst.Items.Cast(Of String))
      Lst.SelectedItem = "Layout1"
      Assert.Equal("Layout1", LayoutManager.Current.CurrentLayout)
      Lst.SelectedItem = "Model"
      Assert.Equal("Model", LayoutManager.Current.CurrentLayout)
      ' A LAYOUT command ending in the drawing open at load refills the list.
      LayoutManager.Current.CreateLayout("Sheet2")
      GetType(Bricscad.ApplicationServices.Document).GetMethod("OnCommandEnded", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(D.Doc, {"LAYOUT"})
      Assert.Contains("Sheet2", Lst.Items.Cast(Of String))
    End Using
  End Sub

  ''' <summary>DisFltSta: the drawing's layer states are listed, and choosing one restores it.</summary>
  <Fact>
  Public Sub LayerStateRestores()
    Dim D As New Drawing
    Dim Lay As New LayerTableRecord With {.Name = "Walls"}
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(D.Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(Lay)
      Tr.AddNewlyCreatedDBObject(Lay, True)
      Tr.Commit()
    End Using
    D.Doc.Database.LayerStateManager.SaveLayerState("AllOn", LayerStateMasks.On, ObjectId.Null)
    Dim LayOff = Function(Off As Boolean?) As Boolean
                   Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
                     Dim Rec As LayerTableRecord = Tr.GetObject(Lay.ObjectId, OpenMode.ForWrite)
                     If Off.HasValue Then Rec.IsOff = Off.Value
                     Tr.Commit()
                     Return Rec.IsOff
                   End Using
                 End Function
    LayOff(True)
    Dim P As New DisFltLayerState
    Using Pal As PaletteSet = Palette("DisFltSta", "LayerState", P)
      Dim Cmb As ComboBox = Fld(Of ComboBox)(P, "StaLst")
      Assert.Equal({"", "AllOn"}, Cmb.Items.Cast(Of String).ToArray)
      Cmb.SelectedItem = "AllOn"
      Assert.False(LayOff(Nothing))
    End Using
  End Sub

  ''' <summary>DisFltDwg: the strip follows a drawing opened while it is shown, and a drawing's button makes it the active one.</summary>
  <Fact>
  Public Sub DwgStripFollowsDrawings()
    Dim D1 As New Drawing
    Dim P As New DisFltDwgStrip
    Using Pal As PaletteSet = Palette("DisFltDwg", "DwgStr", P)
      Dim D2 As New Drawing
      Dim Btns = Function() Fld(Of FlowLayoutPanel)(P, "DwgPnl").Controls.Cast(Of Button)
      Assert.False(Btns().Single(Function(B) B.Tag Is D2.Doc).Enabled)
      Click(Btns().Single(Function(B) B.Tag Is D1.Doc))
      Assert.Same(D1.Doc, Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument)
      Assert.True(Btns().Single(Function(B) B.Tag Is D2.Doc).Enabled)
    End Using
  End Sub

End Class
