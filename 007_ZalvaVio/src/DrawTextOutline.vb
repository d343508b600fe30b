#Region "Imports"
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp
Imports System.Drawing.Drawing2D
#End Region

Public Class DrawTextOutline
#Region "Varible Definitions"
  ''' <summary>
  ''' Nothing for this enum is 0, the same as FontStyle.Regular.
  ''' </summary>
  Dim UseSty As FontStyle = Nothing            ' Style to generate Text with
  Dim ObjKey As String = "DrwTxtOut"           ' Key for application Registry
#End Region

#Region "Form Events"
  Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
    ' Get Data From GUI
    If IsValid(FntTxt.Text) = True Then
      ' Check numeric fields before use
      Dim ChkVal As Double
      If Not (Double.TryParse(FntSiz.Text, ChkVal) _
              AndAlso Double.TryParse(FntRes.Text, ChkVal) _
              AndAlso Double.TryParse(InsHor.Text, ChkVal) _
              AndAlso Double.TryParse(InsVer.Text, ChkVal) _
              AndAlso (OutSol.Checked = False OrElse Double.TryParse(SolHgt.Text, ChkVal))) Then
        MsgBox("Invalid numeric value !!!", MsgBoxStyle.Exclamation, Text)
        Exit Sub
      End If
      ' Generate GraphicsPath for Height of Text
      Dim OutHgt As Double = 0.0
      ' The height of a capital "H" at the Res em size is measured first, so the typed Size
      ' becomes the capital height in drawing units rather than the em size.
      Using Pth As New GraphicsPath
        Pth.AddString("H" _
                      , New FontFamily(FntNam.Text) _
                      , UseSty _
                      , CSng(FntRes.Text) _
                      , New Point(0, 0) _
                      , StringFormat.GenericTypographic)
        OutHgt = Pth.GetBounds().Height
      End Using

      'Store 'Tag' Data to Fields
      InsHor.Tag = CDbl(InsHor.Text)
      InsVer.Tag = CDbl(InsVer.Text)

      'Generate Text
      Dim Lst As New ObjectIdCollection
      ' Example: if "H" measures 100 units tall at Res 144 and Size is 10, Scl is 0.1. OutHgt must
      ' be nonzero for this to be usable.
      Dim Scl As Double = CDbl(FntSiz.Text) / OutHgt
      ' Each contour's vertices are kept here so the hole test needs no reopening of the
      ' polylines.
      Dim Res As New Dictionary(Of ObjectId, List(Of PointXYZ))

      With Application.DocumentManager.MdiActiveDocument.Database
        Using Trans As Transaction = .TransactionManager.StartTransaction()
          With DirectCast(.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Using Pth As New GraphicsPath
              Pth.AddString(FntTxt.Text _
                            , New FontFamily(FntNam.Text) _
                            , UseSty _
                            , CSng(FntRes.Text) _
                            , New Point(0, 0) _
                            , StringFormat.GenericTypographic)
              ' Flatten keeps the figures and their order but, under Mono, not their closing marks, so
              ' each figure's closed state is read before it.
              Dim Clsd As New List(Of Boolean)
              Using PthIter As New GraphicsPathIterator(Pth)
                For Forms As Integer = 0 To PthIter.SubpathCount - 1 Step 1
                  Dim IsClsd As Boolean
                  Call PthIter.NextSubpath(0, 0, IsClsd)
                  Call Clsd.Add(IsClsd)
                Next
              End Using
              ' Flatten turns the glyph curves into straight segments so each path point can be a
              ' polyline vertex. Its flatness tolerance is in path units, so a larger Res gives
              ' more vertices per glyph.
              Pth.Flatten()
              Using PthIter As New GraphicsPathIterator(Pth)
                ' Initialize Progress Meter
                ProgressInit(ActEdt(), "Generating: ", PthIter.SubpathCount)
                ' Work through all figures
                For Forms As Integer = 0 To PthIter.SubpathCount - 1 Step 1
                  ' Get Sub-Path Points
                  Dim StrPtn As Integer
                  Dim EndPtn As Integer
                  Dim IsClsd As Boolean
                  ' StrPtn and EndPtn are inclusive indices into PathPoints, hence the +1 in the
                  ' count below.
                  Call PthIter.NextSubpath(StrPtn, EndPtn, IsClsd)
                  Dim SbpPtnQty = EndPtn - StrPtn + 1
                  ' Declare Point Store
                  Dim PntLst As New List(Of PointXYZ)
                  ' Create Polyline and read Points
                  Dim PlyL As New Polyline(SbpPtnQty)
                  For Points As Integer = 0 To SbpPtnQty - 1 Step 1
                    Dim MyPth As PointF = Pth.PathPoints(StrPtn + Points)
                    Dim OfsX As Double = MyPth.X * Scl
                    Dim OfsY As Double = MyPth.Y * Scl
                    Dim MyPnt As New Point2d(InsHor.Tag + OfsX _
                                              , InsVer.Tag + 0.0 - OfsY)
                    Call PlyL.AddVertexAt(Points, MyPnt, 0.0, 0.0, 0.0)
                    Call PntLst.Add(New PointXYZ(MyPnt.X, MyPnt.Y))
                  Next
                  ' Each figure keeps the closed state it had before Flatten.
                  PlyL.Closed = Clsd(Forms)
                  ' Add Polyline to Active Drawing
                  Call ActSpc.AppendEntity(PlyL)
                  ' Add holder to transaction
                  Call Trans.AddNewlyCreatedDBObject(PlyL, True)
                  ' Add data to results store
                  Call Res.Add(PlyL.ObjectId, PntLst)
                  ' Load Return Object List
                  Call Lst.Add(PlyL.ObjectId)
                  ' This is bumped once per subpath, matching the total given to ProgressInit.
                  ProgressBump(ActEdt)
                Next
                ProgressStop(ActEdt())
              End Using
            End Using

            ' Determine Type of Output handling
            If OutPln.Checked = True Then
              ' It is in Polylines, no further action
              ' Group Results if Requested

              If GrpRes.Checked = True Then
                AddObjectIds(GroupAddAnon(""), Lst)
              End If
            ElseIf OutSol.Checked = True Then
              ' Extrude to Required Height to generate Solid3D

              ' Start by checking for Polyline within Polyline 
              ' Inside Polylines at odd depth are Holes.
              Dim Hols As New List(Of ObjectId)
              ' A contour is added once for each other contour containing its first vertex, so its
              ' count of entries is its depth.
              For Each ResObj As KeyValuePair(Of ObjectId, List(Of PointXYZ)) In Res
                Dim PntLst As List(Of PointXYZ) = Res.Item(ResObj.Key)
                For Each TstObj As KeyValuePair(Of ObjectId, List(Of PointXYZ)) In Res
                  If TstObj.Key <> ResObj.Key Then
                    If PntInPolyX(PntLst(0), TstObj.Value, False) = True Then
                      Hols.Add(ResObj.Key)
                    End If
                  End If
                Next
              Next

              ' Now create Region: contours in order of depth, exteriors united and holes subtracted,
              ' so an island inside a hole is filled again.
              Dim Reg As Region = Nothing
              For Each ObjId As ObjectId In Lst.Cast(Of ObjectId).OrderBy(Function(Oid) Hols.FindAll(Function(HolId) HolId = Oid).Count)
                Dim CurReg As Region = ActSpc.AddRegion({ObjId})
                If Reg Is Nothing Then
                  Reg = CurReg
                Else
                  Reg.BooleanOperation(If(Hols.FindAll(Function(HolId) HolId = ObjId).Count Mod 2 = 0, BooleanOperationType.BoolUnite, BooleanOperationType.BoolSubtract), CurReg)
                  Call CurReg.Erase()
                End If
              Next

              ' Delete Polylines
              For Each ObjId As ObjectId In Lst
                ' In solid mode the polylines are only working geometry. The last argument forces
                ' them open even on a locked layer.
                DirectCast(Trans.GetObject(ObjId, OpenMode.ForWrite, False, True), Entity).Erase()
              Next

              ' Generate Solid item
              Using Sol As New Solid3d
                ' The region is extruded by the Height value with zero taper.
                Sol.Extrude(Reg, CDbl(SolHgt.Text), 0.0)
                Call ActSpc.AppendEntity(Sol)
                ' Add holder to transaction
                Call Trans.AddNewlyCreatedDBObject(Sol, True)
                ' Delete Region
                Call Reg.Erase()
              End Using
            End If

            'Return
            Call Trans.Commit()
          End With
        End Using
      End With

      ' Exit
      Call Me.Close()
    Else
      MsgBox("No Text to Generate !!!", MsgBoxStyle.Exclamation, Text)
    End If
  End Sub

  Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
    ' Exit
    Call Me.Close()
  End Sub

  Private Sub FntNam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FntNam.SelectedIndexChanged
    Call PrvUpd_Click(Nothing, Nothing)
  End Sub

  Private Sub FntSty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FntSty.SelectedIndexChanged
    Call PrvUpd_Click(Nothing, Nothing)
  End Sub

  ''' <summary>
  ''' This runs on every close, including Cancel, and stores the text as entered without validation.
  ''' </summary>
  Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Save GUI Status
    RegPutValue("ZalvaVio", ObjKey, "FntNam", FntNam.Text)
    RegPutValue("ZalvaVio", ObjKey, "FntSty", FntSty.Text)
    RegPutValue("ZalvaVio", ObjKey, "FntSiz", FntSiz.Text)
    RegPutValue("ZalvaVio", ObjKey, "FntRes", FntRes.Text)
    RegPutValue("ZalvaVio", ObjKey, "FntTxt", FntTxt.Text)
    RegPutValue("ZalvaVio", ObjKey, "OutPln", OutPln.Checked)
    RegPutValue("ZalvaVio", ObjKey, "OutSol", OutSol.Checked)
    RegPutValue("ZalvaVio", ObjKey, "GrpRes", GrpRes.Checked)
    RegPutValue("ZalvaVio", ObjKey, "SolHgt", SolHgt.Text)
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    ' Set BackColor
    If DarkTheme(ActEdt) = True Then Call SetDark(Me, AppUseBlu)

    ' Load Font Names
    For Each FntFly As FontFamily In FontFamily.Families
      ' The list is filled before the saved name is restored, because a DropDownList can only
      ' select listed items.
      FntNam.Items.Add(FntFly.Name)
    Next

    ' Load GUI Status
    FntNam.Text = RegGetValue("ZalvaVio", ObjKey, "FntNam", "Arial")
    FntSty.Text = RegGetValue("ZalvaVio", ObjKey, "FntSty", "Regular")
    FntSiz.Text = RegGetValue("ZalvaVio", ObjKey, "FntSiz", "10")
    FntRes.Text = RegGetValue("ZalvaVio", ObjKey, "FntRes", "144")
    FntTxt.Text = RegGetValue("ZalvaVio", ObjKey, "FntTxt", "")
    OutPln.Checked = RegGetValue("ZalvaVio", ObjKey, "OutPln", True)
    OutSol.Checked = RegGetValue("ZalvaVio", ObjKey, "OutSol", False)
    GrpRes.Checked = RegGetValue("ZalvaVio", ObjKey, "GrpRes", True)
    SolHgt.Text = RegGetValue("ZalvaVio", ObjKey, "SolHgt", "5.0")

    ' Update Font for Preview Label
    Call PrvUpd_Click(Nothing, Nothing)
  End Sub

  Private Sub PntPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PntPik.Click
    ' The dialog is hidden so the point can be picked in the drawing. It is shown again whether or
    ' not the pick succeeds.
    Call Me.Hide()
    Dim BasPnt As PointXYZ = Nothing
    If PmtGetPoint("DS> Pick Insertion Point: ", Nothing, BasPnt, False, False) = True Then
      InsHor.Text = Format(BasPnt.X, "0.00")
      InsVer.Text = Format(BasPnt.Y, "0.00")
    End If
    Call Me.Show()
  End Sub

  ''' <summary>
  ''' A style text matching no Case leaves UseSty at its previous value.
  ''' </summary>
  Private Sub PrvUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrvUpd.Click
    ' Set USeSty
    Select Case FntSty.Text
      Case "Bold" : UseSty = FontStyle.Bold
      Case "Bold Italic" : UseSty = FontStyle.Bold Or FontStyle.Italic
      Case "Italic" : UseSty = FontStyle.Italic
      Case "Regular" : UseSty = FontStyle.Regular
    End Select

    ' Update Preview Field
    PreLbl.Font = New Font(FntNam.Text, 14, UseSty)
    PreLbl.Text = FntTxt.Text
  End Sub

  Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
    ' Open specified chm file at a specific topic file.
    ShowHelp(ActEdt, ObjKey)
  End Sub
#End Region
End Class
