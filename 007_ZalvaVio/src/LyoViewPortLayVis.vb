' Lets the user pick paper-space layouts and layers, then freezes or thaws those layers in every
' viewport on the chosen layouts. On load, the two lists are filled from the active drawing's
' layouts and layers, and Model is dropped from the layout list. One click handler serves both the
' freeze and thaw buttons and tells them apart by the sender's Name. It gathers the layer ids,
' applies them to each viewport and commits once, then echoes a summary to the command line.
' Select-all and select-none buttons, Escape to close and a help button make up the rest of the
' form.
#Region "Imports"

Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Linq

Imports System.Windows
Imports System.Windows.Forms

Imports Bricscad.ApplicationServices
Imports Bricscad.Windows

Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.BoundaryRepresentation

Imports DotNetSupp
#End Region ' Imports

Public Class LyoViewPortLayVis

    ''' <summary>
    ''' Key handed to the help viewer so it opens this command's topic.
    ''' </summary>
    Dim ObjKey As String = "LyoVptVis"

    ''' <summary>
    ''' The action is chosen by comparing Sender.Name with the control names, so renaming either
    ''' button would make its click change nothing.
    ''' </summary>
    Private Sub DoProc_Click(Sender As System.Object, e As System.EventArgs) Handles LayThw.Click, LayFrz.Click

        If Me.LyoLst.SelectedItems.Count > 0 Then
            If Me.LayLst.SelectedItems.Count > 0 Then
                Dim TheDB As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                Using Tx As Transaction = TheDB.TransactionManager.StartTransaction()
                    ' Get Layout Dictionary from Database
                    Dim LayoutDictionary As DBDictionary = TheDB.LayoutDictionaryId.GetObject(OpenMode.ForRead)
                    Dim LayerTable As LayerTable = TheDB.LayerTableId.GetObject(OpenMode.ForRead)
                    ' Holds the ObjectIds of the selected layers; LayerTable.Item looks layers up
                    ' by name, so each list entry must match a layer name exactly.
                    Dim LayColl As ObjectIdCollection = New ObjectIdCollection
                    For LayCnt As Integer = 0 To Me.LayLst.Items.Count - 1
                        If Me.LayLst.GetSelected(LayCnt) Then
                            Dim TagNam As String = CStr(Me.LayLst.Items(LayCnt))
                            Dim LayerRecord As LayerTableRecord = Tx.GetObject(LayerTable.Item(TagNam), OpenMode.ForWrite)
                            LayColl.Add(LayerRecord.ObjectId)
                        End If
                    Next LayCnt

                    For LayCnt As Integer = 0 To Me.LyoLst.Items.Count - 1
                        If Me.LyoLst.GetSelected(LayCnt) Then
                            Dim LyoNam As String = CStr(Me.LyoLst.Items(LayCnt))
                            ' Each layout name is resolved through the layout dictionary to that
                            ' layout's own block table record, which holds its entities, viewports
                            ' included.
                            Dim BlkRecId As ObjectId = CType(LayoutDictionary(LyoNam).GetObject(OpenMode.ForRead), Layout).BlockTableRecordId
                            Dim BlkRec As BlockTableRecord = CType(BlkRecId.GetObject(OpenMode.ForRead), BlockTableRecord)
                            For Each ObjId As ObjectId In BlkRec
                                ' The two flags leave erased objects out and still open entities
                                ' on locked layers for write, so viewports on locked layers are
                                ' changed too.
                                Dim OldEnt As Entity = ObjId.GetObject(OpenMode.ForWrite, False, True)
                                ' Every entity that is not a Viewport is skipped.
                                If TypeOf OldEnt Is Viewport Then
                                    Dim OldMet As Viewport = OldEnt
                                    If Sender.Name = "LayFrz" Then
                                        ' Each viewport gets a fresh enumerator over the same
                                        ' collection, so every viewport receives all of the
                                        ' selected layers.
                                        OldMet.FreezeLayersInViewport(LayColl.GetEnumerator)
                                    ElseIf Sender.Name = "LayThw" Then
                                        OldMet.ThawLayersInViewport(LayColl.GetEnumerator)
                                    End If
                                End If
                            Next ObjId
                        End If
                    Next LayCnt

                    ' This is the only commit, so if a layer or layout lookup throws before it,
                    ' disposing the transaction drops every viewport change made so far.
                    Tx.Commit() ' Commit the List
                End Using

                ' The counts come from the list selections, not from the viewports touched. For
                ' example, 3 layers and 2 layouts report "Total of (3) Layers changed in (2)
                ' Layouts." even if a layout has no viewports.
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Total of (" & Me.LayLst.SelectedItems.Count.ToString & ") Layers changed in (" & Me.LyoLst.SelectedItems.Count.ToString & ") Layouts.", True)
            Else
                MsgBox("No Layers Selected", MsgBoxStyle.Exclamation, Me.Text)
            End If
        Else
            MsgBox("No Layouts Selected", MsgBoxStyle.Exclamation, Me.Text)
        End If

    End Sub

#Region "Form Button And Key Code"

    Private Sub LyoClr_Click(sender As System.Object, e As System.EventArgs) Handles LyoClr.Click
        GenForms.SelectNone(Me.LyoLst)
    End Sub

    Private Sub LyoSel_Click(sender As System.Object, e As System.EventArgs) Handles LyoSel.Click
        GenForms.SelectAll(Me.LyoLst)
    End Sub

    Private Sub LayClr_Click(sender As System.Object, e As System.EventArgs) Handles LayClr.Click
        GenForms.SelectNone(Me.LayLst)
    End Sub

    Private Sub LaySel_Click(sender As System.Object, e As System.EventArgs) Handles LaySel.Click
        GenForms.SelectAll(Me.LayLst)
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then ' Close if escape character
            Me.Close()
        End If
    End Sub

    Private Sub MainForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The dark styling is applied only when the editor reports a dark theme.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If

        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
            Me.LyoLst.Items.AddRange(SupExtEditor.LayoutList(SupExtEditor.ActEdt).ToArray)
            Me.LayLst.Items.AddRange(SupExtDatabase.LayerList(SupExtDatabase.ActDbs, True).ToArray)
            Tx.Commit()
        End Using
        ' Model has no layout viewports to change, so it is removed from the choices.
        Me.LyoLst.Items.Remove("Model")

        ' Lets the form see key presses before the focused list does, so MainForm_KeyDown can
        ' close the form on Escape.
        Me.KeyPreview = True

    End Sub

    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, Me.ObjKey)
    End Sub

#End Region ' Form Button And Key Code
End Class
