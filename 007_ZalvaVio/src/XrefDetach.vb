' Detaches external references from a batch of drawing files chosen in a form. The user fills
' PrcGrd with the drawings to change and, when DetSel is chosen, fills DetGrd with the referenced
' drawings to remove. On Accept, each drawing is read into a side database, and its matching xref
' definitions are collected. References to those definitions are erased from layouts, then the
' definitions are detached. A drawing that had a match is backed up to .bak, saved to .tmp and
' moved over the original. Any failure is echoed and skipped, so the batch always continues.
#If nanoCAD Then
Imports ND = DotNetSupp45
Imports GS = DotNetSupp45.GenSystem
Imports SE = DotNetSupp45.SupExtEditor
#Else
Imports ND = DotNetSupp
Imports GS = DotNetSupp.GenSystem
Imports SE = ZalvaVio.SupExtEditor
#End If
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Imports Teigha.Runtime
Imports Teigha.DatabaseServices

Public Class XrefDetach

   ' Object key for help lookup
   ' 
   Dim ObjKey As String = "XrfDetMul"

   '*******************************************************
   ' process files by detaching requested xrefs

   Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click

      If PrcGrd.RowCount > 0 Then      ' have files to process

         ' set up the progress bar
         '
         SE.ProgressInit(SE.ActEdt, "Processing: ", PrcGrd.RowCount)

         For Irow As Integer = 0 To PrcGrd.RowCount - 1

            Dim Sucess As Boolean = False
            ' Both grids store the file name in column 0 and the folder in column 1, so the row
            ' ("a.dwg", "C:\Jobs") gives "C:\Jobs\a.dwg".
            Dim Fnam As String = PrcGrd.Item(1, Irow).Value & "\" & PrcGrd.Item(0, Irow).Value

            Try

               ' The database is built without default contents and is not tied to an open
               ' document, so ReadDwgFile can fill it in the background.
               Using db As Database = New Database(False, True)

                  ' Sharing with ReadWrite lets a drawing open elsewhere still be read.
                  db.ReadDwgFile(Fnam, FileShare.ReadWrite, False, Nothing)

                  Using tr As Transaction = db.TransactionManager.StartTransaction()

                     Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)

                        ' list of xrefs to be modified
                        '
                        Dim XrfLst As List(Of ObjectId) = New List(Of ObjectId)

                        '*****************************************
                        ' find the xrefs we want to modify

                        For Each id_btr As ObjectId In bt

                           Using btr As BlockTableRecord = tr.GetObject(id_btr, OpenMode.ForRead)

                              If btr.IsFromExternalReference Then

                                 If DetAll.Checked Then

                                    XrfLst.Add(btr.ObjectId)   ' detach all xrefs

                                 Else

                                    ' detach selected xrefs only

                                    Dim RelNam As String = ""

                                    ' A relative xref path goes through GetRelativeRev with the
                                    ' parent path, so the comparison below uses the name that call
                                    ' returns.
                                    If GS.IsRelativeName(btr.PathName) Then
                                       ' xref name is relative to the parent drawing
                                       RelNam = GS.GetRelativeRev(Fnam, btr.PathName)            ' get relative name of xref
                                    Else
                                       ' xref name is absolute
                                       RelNam = btr.PathName
                                    End If

                                    For Jrow As Integer = 0 To DetGrd.RowCount - 1
                                       ' The match is case-insensitive against folder & "\" &
                                       ' file, so the DetGrd row ("x.dwg", "C:\Refs") matches a
                                       ' path of "c:\refs\x.dwg".
                                       If (DetGrd.Item(1, Jrow).Value & "\" & DetGrd.Item(0, Jrow).Value).ToUpper = RelNam.ToUpper Then
                                          ' a match - we want to detach it
                                          XrfLst.Add(btr.ObjectId)
                                          ' Leaving at the first match adds each definition at
                                          ' most once, even if DetGrd lists the same drawing
                                          ' twice.
                                          Exit For
                                       End If
                                    Next

                                 End If

                              End If

                           End Using
                        Next

                        '************************************************
                        ' delete XREF bindings in blocks and layouts

                        For Each id_btr As ObjectId In bt

                           ' Only layout records are scanned, so references placed inside ordinary
                           ' block definitions are not erased here.
                           Using btr As BlockTableRecord = tr.GetObject(id_btr, OpenMode.ForRead)

                              If btr.IsLayout Then

                                 For Each id_enr As ObjectId In btr

                                    Using ent As Entity = tr.GetObject(id_enr, OpenMode.ForRead)

                                       If TypeOf (ent) Is BlockReference Then

                                          Using br As BlockReference = ent

                                             ' br.BlockTableRecord is the definition that the
                                             ' reference inserts, so this finds every insert of an
                                             ' xref collected above.
                                             If XrfLst.Contains(br.BlockTableRecord) Then
                                                ' The entity was opened for read, and it must be
                                                ' upgraded to write before Erase.
                                                br.UpgradeOpen()
                                                br.Erase()
                                             End If

                                          End Using

                                       End If

                                    End Using

                                 Next

                              End If

                           End Using

                        Next

                        '***************************
                        ' detach xrefs

                        If XrfLst.Count > 0 Then

                           ' The inserts in layouts are erased first, so each detach removes a
                           ' definition with no remaining layout references.
                           For Each XrfBtr As ObjectId In XrfLst
                              db.DetachXref(XrfBtr)
                           Next

                           ' The success flag is set only when some xref was collected. Otherwise
                           ' the transaction is disposed without commit, and the file is left
                           ' unchanged with no backup.
                           Sucess = True

                        End If

                     End Using

                     ' The commit runs after the BlockTable is disposed but while the transaction
                     ' is still open.
                     If Sucess Then

                        ' commit transaction
                        '
                        tr.Commit()

                        '******************************************
                        ' we have detached xrefs - save the result

                        Dim BakNam As String = Path.GetDirectoryName(Fnam) & "\" & Path.GetFileNameWithoutExtension(Fnam) & ".bak"
                        ' File.Delete does not throw for a missing file, so a first run with no
                        ' "a.bak" goes on to the copy.
                        File.Delete(BakNam)                 ' delete any old backup file
                        File.Copy(Fnam, BakNam)             ' make backup copy of file

                        ' The thumbnail flag and CloseInput must come before SaveAs.
                        ' CloseInput(True) loads every object so the source file is no longer
                        ' needed when it is deleted below.
                        db.RetainOriginalThumbnailBitmap = True         ' otherwise thumbnail gets whomped
                        db.CloseInput(True)                             ' load all objects and release the original file

                        Dim TmpNam As String = Path.GetDirectoryName(Fnam) & "\" & Path.GetFileNameWithoutExtension(Fnam) & ".tmp"
                        ' Saving to a temporary name first means a SaveAs failure leaves the
                        ' original drawing in place, beside its new backup.
                        db.SaveAs(TmpNam, DwgVersion.Current)               ' save in temporary file

                        ' The original is replaced only after the temporary save succeeds.
                        File.Delete(Fnam)                   ' overwrite target
                        File.Move(TmpNam, Fnam)             ' with our file

                     End If

                  End Using

               End Using

               ' processing done, close last drawing and free space
               '

            Catch exi As System.Exception
               ' The exception details are dropped, and only the file name is echoed. The loop
               ' still bumps progress and moves to the next file.
               SE.EchoString(SE.ActEdt, "DS> Error Processing: [" & Fnam & "]", True)
            End Try

            ' bump progress bar
            '
            SE.ProgressBump(SE.ActEdt)

         Next

         ' files processed, stop the progress bar

         SE.ProgressStop(SE.ActEdt)


         ' process finished, close the dialog

         Close()

      Else
         ' An empty process grid stops here and keeps the dialog open.
         MsgBox("Nothing to Do!", MsgBoxStyle.Exclamation, Me.Text)
      End If

   End Sub

   Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
      Close()
   End Sub

   ''' <summary>
   ''' The rows are added as (file, folder), the same order that Accept_Click reads from DetGrd.
   ''' </summary>
   Private Sub DetAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetAdd.Click

      Dim DB As OpenFileDialog = New OpenFileDialog

      DB.Filter = "CAD Drawing Files (*.dwg)|*.dwg"        ' allowed file types
      DB.Title = "Select Drawings to Detach"            ' dialog box title
      DB.Multiselect = True

      If DB.ShowDialog() = Windows.Forms.DialogResult.OK Then

         ' add the files to the grid

         For Each Fnam As String In DB.FileNames

            Dim Fol As String = Path.GetDirectoryName(Fnam)
            Dim Fil As String = Path.GetFileName(Fnam)

            DetGrd.Rows.Add(Fil, Fol)

         Next

      End If

   End Sub

   Private Sub DetNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetNew.Click
      DetGrd.Rows.Clear()
   End Sub

   Private Sub DetSel_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DetSel.CheckedChanged
      ' Turning DetSel off disables the grid but keeps its rows. When DetAll is checked,
      ' Accept_Click ignores DetGrd.
      DetBar.Enabled = DetSel.Checked
      DetGrd.Enabled = DetSel.Checked
   End Sub

   Private Sub PrcNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrcNew.Click
      PrcGrd.Rows.Clear()
   End Sub

   ''' <summary>
   ''' The rows are added as (file, folder), which is the order that Accept_Click rebuilds into a
   ''' full path.
   ''' </summary>
   Private Sub PrcAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrcAdd.Click

      Dim DB As OpenFileDialog = New OpenFileDialog

      DB.Filter = "CAD Drawing Files (*.dwg)|*.dwg"        ' allowed file types
      DB.Title = "Select Drawings to Process"            ' dialog box title
      DB.Multiselect = True

      If DB.ShowDialog() = Windows.Forms.DialogResult.OK Then

         ' add the files to the grid

         For Each Fnam As String In DB.FileNames

            Dim Fol As String = Path.GetDirectoryName(Fnam)
            Dim Fil As String = Path.GetFileName(Fnam)

            PrcGrd.Rows.Add(Fil, Fol)

         Next

      End If

   End Sub

   Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShoHlp.Click
      ' ObjKey is passed as the help lookup key.
      SE.ShowHelp(SE.ActEdt, ObjKey)
   End Sub
End Class
