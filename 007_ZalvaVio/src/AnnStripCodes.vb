''' <summary>
''' Lets the user pick dimensions and mtext, then strips the chosen formatting codes from each
''' picked text. ObjSel_Click fills the shared HndCol list with mtext handles and enables Accept.
''' Accept_Click turns the checkboxes into one bit mask and rewrites each listed text. It then
''' closes the form.
''' </summary>
Public Class AnnStripCodes

  '** Variables
  Dim HndCol As New List(Of Long)
  Dim ObjKey As String = "AnnStrCod"

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    Dim Flg As Short
    Dim MOrg As New GenTypeDef.DsMtextX

    ' Objects Selected ?
    If HndCol.Count > 0 Then
      ' Each box adds its own power of two, so Flg is a bit mask; TabCod plus ColCod gives 1 + 4 =
      ' 5, and all fourteen give 16383, which fits in a Short.
      Flg = 0
      If TabCod.Checked Then Flg = Flg + 1
      If HgtCod.Checked Then Flg = Flg + 2
      If ColCod.Checked Then Flg = Flg + 4
      If FntCod.Checked Then Flg = Flg + 8
      If UndCod.Checked Then Flg = Flg + 16
      If OvrCod.Checked Then Flg = Flg + 32
      If OblCod.Checked Then Flg = Flg + 64
      If TrkCod.Checked Then Flg = Flg + 128
      If WidCod.Checked Then Flg = Flg + 256
      If ParCod.Checked Then Flg = Flg + 512
      If NonBrk.Checked Then Flg = Flg + 1024
      If LinFed.Checked Then Flg = Flg + 2048
      If AliVal.Checked Then Flg = Flg + 4096
      If StaCod.Checked Then Flg = Flg + 8192

      ' Progress
      ProgressInit(ActEdt, "Processing: ", HndCol.Count)
      For Each hObj As Long In HndCol

        ' Get Properties
        If MtextGetX(hObj, MOrg) Then
          MOrg.Text = DotNetSupp.GenRichTextBox.StripMtext(MOrg.Text, Flg)
          MtextUpdateX(hObj, MOrg, True)
        End If
        ' Progress
        ProgressBump(ActEdt)
      Next

      ProgressStop(ActEdt) : Me.Close()
    Else
      MsgBox("No Objects Selected !", vbOKOnly + MsgBoxStyle.Exclamation, Me.Text)
    End If
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Me.Close()
  End Sub

  Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub

  Private Sub ObjSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjSel.Click
    ' The form hides while the user picks in the drawing. The list is cleared only on a non-empty
    ' pick, so an empty pick keeps the earlier list.
    Me.Hide()

    Dim Flt(0) As Short, Nms(0) As String, hSs As List(Of Long)

    ' Filter
    Flt(0) = 0 : Nms(0) = "DIMENSION,MTEXT"

    ' Collect
    hSs = AcdApp.PmtGetSelection("DS> Select Dimensions, Mtext ...", Flt, Nms)

    ' Check
    If hSs.Count > 0 Then
      ' Cleanup
      HndCol.Clear() : ObjRes.Text = "(" & Format(hSs.Count, "") & ") Objects Selected"
      ' Add Mtext
      For Each hObj In hSs
        If ObjTypeX(hObj) = "MText" Then
          HndCol.Add(hObj)
        Else
          ' A dimension adds its embedded mtext handle; -1 means it has none and is left out.
          Dim Mobj = DimGetMtextX(hObj) : If Mobj > -1 Then HndCol.Add(Mobj)
        End If
      Next

      ' Accept
      Accept.Enabled = True
    End If

    ' Display
    Me.Show()
  End Sub

End Class
