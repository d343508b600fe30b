' Lists the paper-space layouts of the active drawing and writes each selected one to its own DWG
' file in a chosen folder and file format. On load, the layout list and the name-to-ObjectId map
' RefDic are both filled from the drawing's layout dictionary. The folder is restored from the
' registry. Accept looks up each selected name in RefDic, makes that layout current, exports it
' and saves the result. It then restores the original tab and closes. Closing writes the folder
' back to the registry.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry


Public Class LyoSaveFile

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

        If LyoLst.SelectedItems.Count > 0 Then
            Dim SavFolNam As String = FolNam.Text
            ' The current tab is remembered because the loop switches CTAB to every exported
            ' layout.
            Dim SavLayCur As String = CStr(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("CTAB"))
            Dim DwgFileNam As String
            Dim ObjLyoId As ObjectId

            Dim myEngine As Autodesk.AutoCAD.ExportLayout.Engine = Autodesk.AutoCAD.ExportLayout.Engine.Instance()

            For Each LyoNam As String In LyoLst.SelectedItems

                ' For example, folder C:\Out and layout A1 give C:\Out\A1.dwg.
                DwgFileNam = SavFolNam & "\" & LyoNam & ".dwg"

                ' The selected names come from the list filled alongside RefDic in Load, so each
                ' one has a key.
                ObjLyoId = RefDic(LyoNam)

                ' Each layout is made current, and pending events are processed, before the export
                ' engine runs on it.
                Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("CTAB", LyoNam)
                DotNetSupp.GenSystem.DoEvents()

                ' The exported database is disposed at the end of each pass, whether it was saved
                ' or not.
                Using GlbDwg As Database = myEngine.ExportLayout(ObjLyoId)

                    If myEngine.EngineStatus = Autodesk.AutoCAD.ExportLayout.ErrorStatus.Succeeded Then

                        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Saving [" & LyoNam & "] ... ", False)

                        ' The chosen format text is mapped to a save version. "Current" is always
                        ' in the list.
                        GlbDwg.SaveAs(DwgFileNam, SupExtEditor.DwgVersEnum(DwgFmt.Text))

                        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Saving [" & LyoNam & "] ... Done.", True)

                        DotNetSupp.GenSystem.DoEvents()

                    Else

                        ' A failed export only echoes its status, and the loop continues with the
                        ' next layout.
                        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Layout [" & LyoNam & "] " & myEngine.EngineStatus.ToString, True)

                    End If

                End Using

            Next

            ' The original tab is restored only after all selected layouts have been processed.
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("CTAB", SavLayCur)

            Close()

        Else

            MsgBox("No Items Selected", MsgBoxStyle.Exclamation, Text)

        End If

    End Sub

    ''' <summary>
    ''' The same key names the registry entry for the folder and the help topic.
    ''' </summary>
    Private ObjKey As String = "LyoSavFil"

    Private Sub FolSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolSel.Click

        Using FolDlg As New FolderBrowserDialog

            With FolDlg
                .Description = "Select Folder"
                .ShowNewFolderButton = False
                ' The dialog starts at the saved folder only when the text box holds a valid
                ' string.
                If DotNetSupp.GenStrings.IsValid(FolNam.Text) Then
                    .SelectedPath = FolNam.Text
                End If

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    FolNam.Text = .SelectedPath
                End If

            End With

        End Using

    End Sub

    Private Sub LyoAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LyoAll.Click

        For Cnt As Integer = 0 To LyoLst.Items.Count - 1
            LyoLst.SetSelected(Cnt, True)
        Next

    End Sub

    Private Sub LyoNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LyoNon.Click

        For idx As Integer = 0 To LyoLst.Items.Count - 1
            LyoLst.SetSelected(idx, False)
        Next

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' This runs on every close, including the Close at the end of Accept, so the last folder
        ' is kept.
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FolNam", FolNam.Text)

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then
            DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If

        Dim DefTmp As String = IO.Path.GetTempPath

        ' A trailing separator is stripped, e.g. C:\Temp\ becomes C:\Temp, so Accept's added "\"
        ' does not double it.
        If DefTmp.EndsWith("\") Then
            DefTmp = DefTmp.Substring(0, DefTmp.Length - 1)
        End If

        FolNam.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FolNam", DefTmp))

        ' Only AutoCAD gets the version list. Other products can save only in the current format.
        If SupExtEditor.ProductType(SupExtEditor.ActEdt()) = SupExtEditor.ProductEnum.AutoCAD Then
            DwgFmt.Items.AddRange(SupExtEditor.DwgVersList().ToArray)
        End If

        DwgFmt.Items.Add("Current")

        DwgFmt.Text = "Current"

        Using ObjTrn As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction

            Dim LyoDicId As ObjectId = SupExtDatabase.ActDbs().LayoutDictionaryId
            Dim LyoDic As DBDictionary = CType(LyoDicId.GetObject(OpenMode.ForRead), DBDictionary)

            For Each ent As DictionaryEntry In LyoDic
                Dim LyoObj As Layout = CType(ObjTrn.GetObject(CType(ent.Value, ObjectId), OpenMode.ForRead), Layout)

                ' Model space is skipped. ToUpper makes the name test case-insensitive.
                If LyoObj.LayoutName.ToUpper <> "MODEL" Then

                    RefDic.Add(LyoObj.LayoutName, LyoObj.ObjectId)
                    LyoLst.Items.Add(LyoObj.LayoutName)

                End If

            Next

            ObjTrn.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' This map is filled once in Load. It is keyed by the same names shown in LyoLst.
    ''' </summary>
    Private RefDic As New Generic.Dictionary(Of String, ObjectId)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click

        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)

    End Sub

End Class
