' Exports the properties and attribute values of a set of block references to a CSV, DBF, XML or
' XLSX file. On load the form copies the object ids from AppSupport.AppOidLst, reads each distinct
' block definition in a transaction and lists its upper-cased attribute tags in OptLst. The user
' moves entries between OptLst and OutLst, and the order of OutLst becomes the column order. On
' accept, one row is built per stored id and the file extension picks the writer. The header and
' quoting checkboxes are saved to the registry under ObjKey on closing and restored on load.
Imports System.IO

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Imports DotNetSupp
Public Class BlkDataExport

	Private IsInit As Boolean = False	' Control flag to indicate that information has been initialized...
	'=========================================================================================================
	Private OidLst As New List(Of ObjectId)()
	''' <summary>
	''' Serves both as the registry subkey for this form's settings and as the help topic key.
	''' </summary>
	Private ObjKey As String = "BlkDatExp"
	'<<==========================================================================================================>>
	Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
		If GenStrings.IsValid(FilNam.Text) Then

			Dim dt As New DataTable
			' The table is named after the bare file name, so "C:\out\blocks.csv" gives "blocks".
			dt.TableName = Path.GetFileNameWithoutExtension(FilNam.Text)

			For Each Itm As String In OutLst.Items
				' Dot-prefixed entries are fixed block properties. Names, handle, layer and
				' linetype are text, color is integer, and the remaining ones (coordinates,
				' rotation, scales) are doubles. Entries without a dot are attribute tags and
				' always become text columns.
				If Itm.StartsWith(".") Then
					Select Case Itm
						Case ".BLOCKNAME", ".HANDLE", ".LAYER", ".LINETYPE" : dt.Columns.Add(Itm, GetType(String))
						Case ".COLOR" : dt.Columns.Add(Itm, GetType(Integer))
						Case Else : dt.Columns.Add(Itm, GetType(Double))
					End Select
				Else
					dt.Columns.Add(Itm, GetType(String))
				End If
			Next

			' The transaction is used only to open references for reading; committing it changes
			' nothing.
			Using TR As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()
				For Each Oid As ObjectId In OidLst
					Dim nRow As DataRow = dt.Rows.Add()
					Dim BR As BlockReference = Oid.GetObject(OpenMode.ForRead)

					Dim AttMap As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(BR)
					For Each Itm As String In OutLst.Items
						Select Case Itm
							Case ".BLOCKNAME" : nRow(Itm) = BR.Name
							Case ".COLOR" : nRow(Itm) = BR.ColorIndex
							' Stored as an apostrophe followed by the hex handle, so handle 0x2A3
							' becomes "'2A3".
							Case ".HANDLE" : nRow(Itm) = "'" & BR.Handle.Value.ToString("X")
							Case ".INSPTX" : nRow(Itm) = BR.Position.X
							Case ".INSPTY" : nRow(Itm) = BR.Position.Y
							Case ".INSPTZ" : nRow(Itm) = BR.Position.Z
							Case ".LAYER" : nRow(Itm) = BR.Layer
							Case ".LINETYPE" : nRow(Itm) = BR.Linetype
							Case ".ROTATION" : nRow(Itm) = BR.Rotation
							Case ".XSCALE" : nRow(Itm) = BR.ScaleFactors.X
							Case ".YSCALE" : nRow(Itm) = BR.ScaleFactors.Y
							Case ".ZSCALE" : nRow(Itm) = BR.ScaleFactors.Z
							' A tag the block does not carry yields an empty string, so every row
							' has a value in every attribute column.
							Case Else
								Dim Val As String = ""
								If AttMap.ContainsKey(Itm) Then
									Val = AttMap(Itm)
								End If
								nRow(Itm) = Val
						End Select
					Next
				Next
				TR.Commit()
			End Using

			' These shared settings must be set before the Save call, because the writers read
			' them from GenDataTable.
			GenDataTable.CsvHdr = OutHed.Checked
			GenDataTable.CsvQuo = UseQuo.Checked

			' The extension is upper-cased so ".csv" and ".CSV" both match. An unknown extension
			' returns before Me.Close, leaving the form open for another name.
			Select Case Path.GetExtension(FilNam.Text.ToUpper())
				Case ".CSV" : GenDataTable.SaveCSV(dt, FilNam.Text)
				Case ".DBF" : GenDataTable.SaveDBF(dt, FilNam.Text)
				Case ".XML" : GenDataTable.SaveXML(dt, FilNam.Text)
				Case ".XLSX" : GenDataTable.SaveXLSx(dt, FilNam.Text)
				Case Else
					MsgBox("Unsupported Output File Format", MsgBoxStyle.Exclamation, Me.Text)
					Return
			End Select

			Me.Close()
		Else
			MsgBox("No Output File Designated", MsgBoxStyle.Exclamation, Me.Text)
		End If
	End Sub
	'<<==========================================================================================================>>
	Private Sub AddLst_Click(sender As Object, e As EventArgs) Handles AddLst.Click
		' Selected items are gathered first because removing them from OptLst while enumerating
		' its SelectedItems would change the collection being walked.
		Dim ToRem As New List(Of String)

		For Each Itm As String In OptLst.SelectedItems
			OutLst.Items.Add(Itm)
			ToRem.Add(Itm)
		Next

		For Each Itm As String In ToRem
			OptLst.Items.Remove(Itm)
		Next
	End Sub
	'<<==========================================================================================================>>
	Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSel.Click
		Using Dlg As SaveFileDialog = New SaveFileDialog

			Dlg.Filter = "All Supported Formats|*.csv;*.dbf;*.xlsx;*.xml|" +
						 "Comma Separated Ascii (*.csv)|*.csv|" +
						 "DBase III Database Format (*.dbf)|*.dbf|" +
						 "Extensible Markup Language (*.xml)|*.xml|" +
						 "Microsoft Excel Spreadsheet (*.xlsx)|*.xlsx"
			Dlg.Title = "Specify Output File"

			If Dlg.ShowDialog() = DialogResult.OK Then
				FilNam.Text = Dlg.FileName
			End If
		End Using
	End Sub
	'<<==========================================================================================================>>
	Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		' Runs on every close path (accept, cancel, Escape), so the checkbox states are always
		' persisted.
		GenRegistry.RegPutValue("ZalvaVio", ObjKey, "OutHed", OutHed.Checked)
		GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseQuo", UseQuo.Checked)
	End Sub
	'<<==========================================================================================================>>
	Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		' Reaches the form even when a control has focus, because KeyPreview is enabled at the end
		' of MainForm_Load.
		If e.KeyCode = Keys.Escape Then Me.Close()
	End Sub
	'<<==========================================================================================================>>
	Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)

		' When no value is stored, the header defaults to on and quoting to off.
		OutHed.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "OutHed", True)
		UseQuo.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseQuo", False)

		' With no ids to export the form closes straight away, since there would be nothing to
		' list or write.
		If AppSupport.AppOidLst.Count > 0 Then
			Dim BlkNam As New List(Of String)
			Dim TagLst As New List(Of String)

			Using TR As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

				OidLst.AddRange(AppSupport.AppOidLst)

				For Each Oid As ObjectId In OidLst
					Dim BR As BlockReference = Oid.GetObject(OpenMode.ForRead)

					' Each block name is processed only once, so a definition inserted many times
					' contributes its tags a single time.
					If BlkNam.Contains(BR.Name) = False Then
						Dim BTR As BlockTableRecord = BR.BlockTableRecord.GetObject(OpenMode.ForRead)
						Dim StrLst As List(Of String) = SupExtBlockRec.TagList(BTR)

						For Each Str As String In StrLst
							' Upper-casing means tags that differ only in case collapse into one
							' entry.
							GenStrings.CheckAdd(TagLst, Str.ToUpper)
						Next
						BlkNam.Add(BR.Name)
					End If
				Next
				TR.Commit()
			End Using

			For Each Str As String In TagLst
				OptLst.Items.Add(Str)
			Next
		Else
			Me.Close()
		End If

		' The default target is the drawing path with a .csv extension, so "C:\p\plan.dwg" gives
		' "C:\p\plan.csv".
		FilNam.Text = Path.ChangeExtension(SupExtEditor.DwgFull(SupExtEditor.ActEdt()), ".csv")

		Me.KeyPreview = True
	End Sub
	'<<==========================================================================================================>>
	Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		' Opacity is raised only after FormShow has displayed the form against the active editor.
		SupExtEditor.FormShow(SupExtEditor.ActEdt(), Me, False)
		Opacity = 100.0
	End Sub
	'<<==========================================================================================================>>
	Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
		Me.Close()
	End Sub
	'<<==========================================================================================================>>
	Private Sub RemLst_Click(sender As Object, e As EventArgs) Handles RemLst.Click
		Dim ToRem As New List(Of String)

		For Each Itm As String In OutLst.SelectedItems
			' Returned items are appended to the end of OptLst rather than put back at their
			' earlier positions.
			OptLst.Items.Add(Itm)
			ToRem.Add(Itm)
		Next

		For Each Itm As String In ToRem
			OutLst.Items.Remove(Itm)
		Next
	End Sub
	'<<==========================================================================================================>>
	Private Sub SelAll_Click(sender As Object, e As EventArgs) Handles SelAll.Click
		' Selection helpers act only on OptLst, the list of tags still available.
		GenForms.SelectAll(OptLst)
	End Sub
	'<<==========================================================================================================>>
	Private Sub SelNon_Click(sender As Object, e As EventArgs) Handles SelNon.Click
		GenForms.SelectNone(OptLst)
	End Sub
	'<<==========================================================================================================>>
	Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
		' ObjKey doubles as the help topic identifier.
		SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
	End Sub
	'<<==========================================================================================================>>

End Class
'<<==========================================================================================================>>
'<<==========================================================================================================>>
