' Lets the settings form edit a hover template for each object type. Choosing a type in HovLst
' loads that type's stored template into HovEdt and fills HovFld with the placeholder tokens the
' template may use. Leaving HovEdt writes its text back into the same type's field. Both handlers
' switch on the same fifteen type names, so a type added to one Select must also be added to the
' other, with the same field. Closing the form resets FrmOpt.
Imports System.Convert
Imports System.Data.OleDb
Imports System.Environment
Imports System.Windows.Forms.Screen
Imports pr = pdfrender
Imports TD = TDMgd
Imports TS = TDMgd.Symbols
Imports TV = TDMgd.Values
Imports wf = System.Windows.Forms
Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

    Private Sub HovLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' This local list shadows the control of the same name inside this method, so the selected
        ' type is read explicitly through Me.HovLst.
        Dim HovLst As New List(Of String)
        ' These three tokens are offered for every type. If the selected text matches no case,
        ' HovFld gets only these three and HovEdt keeps whatever text it already had.
        HovLst.Add("<ObjType>")
        HovLst.Add("<Color>")
        HovLst.Add("<Layer>")
        Select Case Me.HovLst.Text
            Case "3DFace"
                HovLst.AddRange(New String() {"<MinElv>", "<MaxElv>"})
                HovEdt.Text = HovFac
            Case "Arc"
                HovLst.AddRange(New String() {"<CenterX>", "<CenterY>", "<CenterZ>", "<Radius>", "<Length>",
                                              "<Diameter>", "<StartX>", "<StartY>", "<StartZ>", "<EndX>",
                                              "<EndY>", "<EndZ>", "<StartAngle>", "<EndAngle>", "<TotalAngle>"})
                HovEdt.Text = HovArc
            Case "Circle"
                HovLst.AddRange(New String() {"<CenterX>", "<CenterY>", "<CenterZ>", "<Radius>", "<Diameter>"})
                HovEdt.Text = HovCir
            Case "Image"
                HovLst.AddRange(New String() {"<Brightness>", "<Clipped>", "<Contrast>", "<Fade>",
                                              "<ScaleX>", "<ScaleY>", "<Transparent>", "<ActiveFile>",
                                              "<ColorDepth>", "<FileType>", "<Pixels>", "<SourceFile>"})
                HovEdt.Text = HovImg
            Case "Insert"
                HovLst.AddRange(New String() {"<Name>", "<InsertX>", "<InsertY>", "<InsertZ>", "<Rotation>",
                                              "<XScale>", "<YScale>", "<ZScale>", "<AttrColl>"})
                HovEdt.Text = HovIns
            Case "Line"
                HovLst.AddRange(New String() {"<StartX>", "<StartY>", "<StartZ>", "<EndX>",
                                              "<EndY>", "<EndZ>", "<Angle>", "<Length2D>", "<Length3D>"})
                HovEdt.Text = HovLin
            Case "Mtext"
                HovLst.AddRange(New String() {"<Text>", "<Attach>", "<Position>", "<Height>", "<Width>"})
                HovEdt.Text = HovMtx
            Case "Point"
                HovLst.AddRange(New String() {"<NodeX>", "<NodeY>", "<NodeZ>"})
                HovEdt.Text = HovPnt
            ' "Polyline" keeps its template in HovLwp, not in a field named after the case, and
            ' the Validated handler below uses the same pairing.
            Case "Polyline"
                HovLst.AddRange(New String() {"<Area>", "<Closed>", "<Elevation>", "<HasBulges>",
                                              "<HasWidth>", "<IsPlanar>", "<Length2D>", "<NumVertices>",
                                              "<PlineGen>", "<Thickness>", "<Width>"})
                HovEdt.Text = HovLwp
            Case "Polyline2d"
                HovLst.AddRange(New String() {"<Area>", "<Closed>", "<Elevation>", "<Length2D>",
                                              "<IsPlanar>", "<Thickness>"})
                HovEdt.Text = HovPl2
            Case "Polyline3d"
                HovLst.AddRange(New String() {"<Area>", "<Closed>", "<Length2D>", "<IsPlanar>", "<MinElv>", "<MaxElv>"})
                HovEdt.Text = HovPl3
            Case "Solid3d"
                HovLst.AddRange(New String() {"<Area>", "<Centroid>", "<MomentsOfIntertia>", "<PrincipalMoments>",
                                              "<ProductsOfIntertia>", "<RadiiOfGyration>", "<Volume>"})
                HovEdt.Text = HovSo3
            Case "Spline"
                HovLst.AddRange(New String() {"<Area>", "<Closed>", "<HasFitData>", "<IsPeriodic>", "<IsPlanar>",
                                              "<IsRational>", "<Length2D>", "<MinElv>", "<MaxElv>",
                                              "<NumControlPts>", "<NumFitPnts>"})
                HovEdt.Text = HovSpl
            Case "Table"
                HovLst.AddRange(New String() {"<Rows>", "<Cols>"})
                HovEdt.Text = HovTbl
            Case "Text"
                HovLst.AddRange(New String() {"<Text>", "<Position>", "<Height>"})
                HovEdt.Text = HovTxt
        End Select
        ' Sorting with the default comparer mixes the common tokens in with the type-specific
        ' ones. For Circle the list becomes <CenterX>, <CenterY>, <CenterZ>, <Color>, <Diameter>,
        ' <Layer>, <ObjType>, <Radius>.
        HovLst.Sort()
        ' Clearing first stops tokens of the previously selected type from staying in the list.
        HovFld.Items.Clear()
        HovFld.Items.AddRange(HovLst.ToArray)
    End Sub

    Private Sub HovEdt_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The field to write is chosen from the current HovLst text, so this relies on the
        ' selection still naming the type whose template was loaded into HovEdt. With no matching
        ' case, the edited text is not stored anywhere.
        Select Case Me.HovLst.Text
            Case "3DFace"
                HovFac = HovEdt.Text
            Case "Arc"
                HovArc = HovEdt.Text
            Case "Circle"
                HovCir = HovEdt.Text
            Case "Image"
                HovImg = HovEdt.Text
            Case "Insert"
                HovIns = HovEdt.Text
            Case "Line"
                HovLin = HovEdt.Text
            Case "Mtext"
                HovMtx = HovEdt.Text
            Case "Point"
                HovPnt = HovEdt.Text
            Case "Polyline"
                HovLwp = HovEdt.Text
            Case "Polyline2d"
                HovPl2 = HovEdt.Text
            Case "Polyline3d"
                HovPl3 = HovEdt.Text
            Case "Solid3d"
                HovSo3 = HovEdt.Text
            Case "Spline"
                HovSpl = HovEdt.Text
            Case "Table"
                HovTbl = HovEdt.Text
            Case "Text"
                HovTxt = HovEdt.Text
        End Select
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs)
        FrmOpt = "" 'mark as closed
    End Sub


End Class
