' Strips extended data from drawing objects that the user selects. XDataStrip shows a prompt and
' gets a selection from the active editor. It then opens each selected entity for write inside one
' transaction on the active database. For each application name in an entity's XData, it writes
' back a buffer that holds only that name, which AutoCAD treats as removing that application's
' data. The transaction is committed once all entities have been handled.
Option Strict Off
Option Explicit On
#Region "Imports"
Imports Microsoft.VisualBasic.FileIO
Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports SpecialFolder = System.Environment.SpecialFolder
Imports acadSettings = Autodesk.AutoCAD.Runtime.Configuration
Imports autocad_win = Autodesk.AutoCAD.Windows
Imports autocad_geodata = Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.Internal.Utils
#End Region ' Imports
'---------------------------------
'------- Commands Object type -------
'---------------------------------

Partial Public Module ObjCmdUtils

#Region "EraseXData"
    Public Sub XDataStrip()
        ' Elimina tutti gli eventuali Xdata in una selezione
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS Select Objects to Remove Xdata ...", True)

        ' Make a selection of objects
        Dim acSSPrompt As PromptSelectionResult = SupExtEditor.ActEdt().GetSelection()
        ' Any status other than OK, such as a cancel, leaves the drawing untouched, and no
        ' transaction is started.
        If acSSPrompt.Status = PromptStatus.OK Then
            ' Start the transaction
            ' Scan the selected object
            Using acTrans As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()
                For Each objId As ObjectId In acSSPrompt.Value.GetObjectIds()
                    Dim ent As Entity = CType(acTrans.GetObject(objId, OpenMode.ForWrite, False), Entity)
                    Using xData As ResultBuffer = ent.XData
                    ' Entities that have no XData at all return Nothing and are skipped.
                    If xData Is Nothing Then
                        Continue For
                    Else
                        Dim xDataToKeep As New List(Of String)
                        For Each tv As TypedValue In xData
                            ' Only the registered-application name entries (code 1001) are
                            ' collected, because removal is done per application and the values
                            ' under each name are not needed.
                            If tv.TypeCode <> CInt(DxfCode.ExtendedDataRegAppName) Then
                                Continue For
                            Else
                                xDataToKeep.Add(tv.Value.ToString())
                            End If
                        Next
                        ' Each application is cleared by its own assignment, so XData under two
                        ' applications gives two assignments, each removing one application's
                        ' group.
                        For Each str As String In xDataToKeep
                            Using rb As New ResultBuffer(New TypedValue() {New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), str)})
                                ent.XData = rb
                            End Using
                        Next
                    End If
                    End Using
                Next
                ' Without Commit, disposing the transaction would discard every removal.
                acTrans.Commit()
            End Using
        End If
    End Sub
#End Region ' EraseXData

End Module
