' Mirrors the OSMODE system variable as a row of checkboxes, one for each bit from 1 to 8192, plus
' a toggle for bit 16384. Ticking a box rebuilds the whole value from every box in PutSnaps and
' writes it back. Outside changes to OSMODE arrive through SysVarChanged and are pushed into the
' boxes by UpdateDia. UpdActive is the shared flag that stops box changes made by code from each
' triggering a write. Two registry slots store and recall the whole value as text.
Imports Bricscad.ApplicationServices
Imports DotNetSupp
Partial Public Class DisFltOsnaps
  ''' <summary>
  ''' Cached copy of OSMODE; each path that writes the system variable sets this first, and
  ''' UpdateDia reads the boxes from it.
  ''' </summary>
  Dim Osmode As Integer
	''' <summary>
	''' True while code is setting checkboxes, so their CheckedChanged handlers skip PutSnaps.
	''' </summary>
	Dim UpdActive As Boolean
	''' <summary>
	''' True when any bit of AndVal is set in ChkVal; e.g. 37 And 4 = 4 gives True, 37 And 8 = 0
	''' gives False.
	''' </summary>
	Private Function AndCheck(ChkVal As Short, AndVal As Short) As Boolean
		If (ChkVal And AndVal) <> 0 Then
			AndCheck = True
		Else
			AndCheck = False
		End If
	End Function
	''' <summary>
	''' Each box handler follows this pattern: it does nothing while UpdActive is set, otherwise it
	''' recomputes the full value from all boxes rather than flipping one bit.
	''' </summary>
	Private Sub AppIntersection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppIntersection.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub Center_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Center.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub ClrAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClrAll.Click
		' Raising UpdActive stops each of the fourteen assignments from firing its handler and
		' writing OSMODE on its own; the single PutSnaps afterwards writes the cleared value,
		' keeping bit 16384 as the toggle shows it.
		UpdActive = True
		Endpoint.Checked = False
		Midpoint.Checked = False
		Center.Checked = False
		Node.Checked = False
		Quadrant.Checked = False
		Intersection.Checked = False
		Insertion.Checked = False
		Perpendicular.Checked = False
		Tangent.Checked = False
		Nearest.Checked = False
		Quick.Checked = False
		AppIntersection.Checked = False
		Extension.Checked = False
		Parallel.Checked = False
		UpdActive = False
		PutSnaps()
	End Sub
	Private Sub Endpoint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Endpoint.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub

	Private Sub Extension_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Extension.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub

	Private Sub GetSnaps()
		' Runs on load so the boxes start from the live value.
		Osmode = CInt(Application.GetSystemVariable("OSMODE"))
		UpdateDia()
	End Sub
	Private Sub Insertion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insertion.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub Intersection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Intersection.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub MemSto1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemSto1.Click
		' Stores the cached value, off bit included, as text; OSMODE itself is not touched.
		RegPutValue("ZalvaVio", "Osnaps", "Saved1", Osmode.ToString)
	End Sub
	Private Sub MemRec1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemRec1.Click
		Dim Memory As String = CStr(RegGetValue("ZalvaVio", "Osnaps", "Saved1", ""))
		' Otherwise the slot is reported as empty.
		If IsValid(Memory) Then
			Osmode = CInt(Memory)
			' UpdateDia sets the boxes under UpdActive, then PutSnaps rebuilds from them and
			' writes, so only the fifteen bits the form shows survive the round trip.
			UpdateDia()
			PutSnaps()
		Else
			MsgBox("Save Slot (1) Empty!", MsgBoxStyle.Information, "ZalvaVio Osnaps")
		End If
	End Sub
	Private Sub MemSto2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemSto2.Click
		RegPutValue("ZalvaVio", "Osnaps", "Saved2", Osmode.ToString)
	End Sub
	Private Sub MemRec2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemRec2.Click
		Dim Memory As String = CStr(RegGetValue("ZalvaVio", "Osnaps", "Saved2", ""))
		If IsValid(Memory) Then
			Osmode = CInt(Memory)
			UpdateDia()
			PutSnaps()
		Else
			MsgBox("Save Slot (2) Empty!", MsgBoxStyle.Information, "ZalvaVio Osnaps")
		End If
	End Sub
	Private Sub Midpoint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Midpoint.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub Nearest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nearest.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub Node_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Node.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub OsnTog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OsnTog.CheckedChanged
		' Checked means snaps on, i.e. bit 16384 clear. The bit is changed only when it disagrees
		' with the toggle, so when UpdateDia sets the toggle to match, nothing is written. E.g.
		' 16421 becomes 37 when ticked.
		If OsnTog.Checked Then
			If (Osmode And 16384) <> 0 Then
				Osmode = Osmode - 16384
				Application.SetSystemVariable("OSMODE", Osmode)
				OsnTog.Text = "ON"
			End If
		Else
			If (Osmode And 16384) = 0 Then
				Osmode = Osmode + 16384
				Application.SetSystemVariable("OSMODE", Osmode)
				OsnTog.Text = "OFF"
			End If
		End If
	End Sub
	Private Sub Parallel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parallel.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub Perpendicular_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Perpendicular.CheckedChanged
		If UpdActive Then
			Exit Sub
		End If
		PutSnaps()
	End Sub
	Private Sub PutSnaps()
		' Built from scratch, each box adds its power of two: Endpoint, Center and Intersection
		' give 1+4+32 = 37, or 16421 with the toggle unticked.
		Osmode = 0
    If Endpoint.Checked Then
      Osmode = Osmode + 1
    End If
    If Midpoint.Checked Then
      Osmode = Osmode + 2
    End If
    If Center.Checked Then
      Osmode = Osmode + 4
    End If
    If Node.Checked Then
      Osmode = Osmode + 8
    End If
    If Quadrant.Checked Then
      Osmode = Osmode + 16
    End If
    If Intersection.Checked Then
      Osmode = Osmode + 32
    End If
    If Insertion.Checked Then
      Osmode = Osmode + 64
    End If
    If Perpendicular.Checked Then
      Osmode = Osmode + 128
    End If
    If Tangent.Checked Then
      Osmode = Osmode + 256
    End If
    If Nearest.Checked Then
      Osmode = Osmode + 512
    End If
    If Quick.Checked Then
      Osmode = Osmode + 1024
    End If
    If AppIntersection.Checked Then
      Osmode = Osmode + 2048
    End If
    If Extension.Checked Then
      Osmode = Osmode + 4096
    End If
    If Parallel.Checked Then
      Osmode = Osmode + 8192
    End If
    ' A ticked toggle adds nothing; unticked sets the off bit.
    If OsnTog.Checked Then
    Else
      Osmode = Osmode + 16384
    End If
    ' This write raises SystemVariableChanged, which re-reads the value and calls UpdateDia; since
    ' that runs under UpdActive, the boxes are re-set without a second write.
    Application.SetSystemVariable("OSMODE", Osmode)
  End Sub
  Private Sub Quadrant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quadrant.CheckedChanged
    If UpdActive Then
      Exit Sub
    End If
    PutSnaps()
  End Sub
  Private Sub Quick_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quick.CheckedChanged
    If UpdActive Then
      Exit Sub
    End If
    PutSnaps()
  End Sub
  Private Sub SelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelAll.Click
    ' Same batching as ClrAll; with the toggle on the result is 16383, the sum of all fourteen
    ' bits.
    UpdActive = True
    Endpoint.Checked = True
    Midpoint.Checked = True
    Center.Checked = True
    Node.Checked = True
    Quadrant.Checked = True
    Intersection.Checked = True
    Insertion.Checked = True
    Perpendicular.Checked = True
    Tangent.Checked = True
    Nearest.Checked = True
    Quick.Checked = True
    AppIntersection.Checked = True
    Extension.Checked = True
    Parallel.Checked = True
    UpdActive = False
    PutSnaps()
  End Sub
  Private Sub Tangent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tangent.CheckedChanged
    If UpdActive Then
      Exit Sub
    End If
    PutSnaps()
  End Sub
  Private Sub UpdateDia()
    UpdActive = True
    ' Setting OsnTog.Checked fires its handler, which finds the bit already matching and writes
    ' nothing.
    If (Osmode And 16384) <> 0 Then
      OsnTog.Checked = False
      OsnTog.Text = "OFF"
    Else
      OsnTog.Checked = True
      OsnTog.Text = "ON"
    End If
    Endpoint.Checked = AndCheck(Osmode, 1)
    Midpoint.Checked = AndCheck(Osmode, 2)
    Center.Checked = AndCheck(Osmode, 4)
    Node.Checked = AndCheck(Osmode, 8)
    Quadrant.Checked = AndCheck(Osmode, 16)
    Intersection.Checked = AndCheck(Osmode, 32)
    Insertion.Checked = AndCheck(Osmode, 64)
    Perpendicular.Checked = AndCheck(Osmode, 128)
    Tangent.Checked = AndCheck(Osmode, 256)
    Nearest.Checked = AndCheck(Osmode, 512)
    Quick.Checked = AndCheck(Osmode, 1024)
    AppIntersection.Checked = AndCheck(Osmode, 2048)
    Extension.Checked = AndCheck(Osmode, 4096)
    Parallel.Checked = AndCheck(Osmode, 8192)
    UpdActive = False
  End Sub
	Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If DarkTheme(ActEdt()) Then SetDark(Me, AppUseBlu)
		' Subscribing before GetSnaps lets later OSMODE changes from commands or other tools
		' refresh the boxes.
		AddHandler Application.SystemVariableChanged, AddressOf SysVarChanged
		GetSnaps()
	End Sub
	Private Sub SysVarChanged(ByVal sender As Object, ByVal e As SystemVariableChangedEventArgs)
		' The name is upper-cased for comparison; every other variable is ignored.
		If e.Name.ToUpper = "OSMODE" Then
			Osmode = CInt(Application.GetSystemVariable("OSMODE"))
			UpdateDia()
		End If
	End Sub
End Class
