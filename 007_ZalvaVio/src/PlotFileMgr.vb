Imports System.Runtime.InteropServices
Imports DotNetSupp

Public Class PlotFileMgr

    ''' <summary>
    ''' Key passed to ShowHelp when the Help button is clicked.
    ''' </summary>
    Private ObjKey As String = "GenPltFil"

    ''' <summary>
    ''' ANSI port enumeration from the Windows spooler, called twice on form load: first with an
    ''' empty buffer to learn the byte count, then with a buffer of that size. A nonzero return
    ''' means the call succeeded.
    ''' </summary>
    Public Declare Function EnumPorts Lib "winspool.drv" Alias "EnumPortsA" (ByVal pName As String, ByVal Level As Integer,
                ByVal lpbPorts As IntPtr, ByVal cbBuf As Integer,
                ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Integer

    ''' <summary>
    ''' Takes each grid row in order and copies its file to its destination once per requested copy,
    ''' pausing after each copy. The progress bar advances once per row, and the form closes when
    ''' all rows are done.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles Accept.Click
        Call ProgressInit(ActEdt, "Sending Plot Files", PrcGrd.RowCount)
        For Idx As Int16 = 0 To PrcGrd.RowCount - 1  ' On the current sheet
            Dim FleNam As String = PrcGrd(0, Idx).Value    'File name
            Dim PrtNam As String = PrcGrd(1, Idx).Value    'Print destination
            Dim NumCpy As String = PrcGrd(2, Idx).Value    'Number of copies
            Dim PauSec As String = PrcGrd(3, Idx).Value    'Pause time
            ' A row is skipped if its file does not exist or its destination contains a double
            ' quote, since that quote would split the quoted command. A skipped row still advances
            ' the progress bar.
            If System.IO.File.Exists(FleNam) AndAlso InStr(PrtNam, """") = 0 Then
                ' For file C:\a.plt and destination LPT1 this builds: cmd /c "copy "C:\a.plt"
                ' "LPT1"". The outer quotes keep both quoted paths inside the single command that
                ' cmd runs.
                Dim CmdStr As String = "cmd /c """ & "copy """ & FleNam & """ """ & PrtNam & """"""
                For Cpy As Int16 = 1 To CInt(NumCpy)
                    ' Passing True makes Shell wait for the copy to finish, so copies go out
                    ' strictly one after another.
                    Shell(CmdStr, AppWinStyle.Hide, True)
                    ' Pause is given in seconds and converted to milliseconds, so "2.5" sleeps
                    ' 2500 ms. The sleep also follows the last copy of a row.
                    Threading.Thread.Sleep(CInt(PauSec * 1000))
                Next
            End If
            Call ProgressBump(ActEdt)
        Next
        Call ProgressStop(ActEdt)
        Me.Close()
    End Sub

    Private Sub AddPlt_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles AddPlt.Click
        Dim PrcFiles As New OpenFileDialog
        PrcFiles.Filter = "Plot Files (*.plt)|*.plt"
        PrcFiles.Title = "Select Files"
        PrcFiles.Multiselect = True
        If PrcFiles.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For Each PathName As String In PrcFiles.FileNames
                ' Each chosen file becomes a new row, taking the destination, copy count and pause
                ' currently shown in the form's controls as its defaults.
                PrcGrd.Rows.Add(PathName, PrtLst.Text, NumCpy.Text, PauSec.Text)
            Next
        End If
    End Sub

    Private Sub Cancel_Click(ByVal eventSender As System.Object,
                             ByVal eventArgs As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub Copy_Click(ByVal sender As Object,
                           ByVal e As System.EventArgs) Handles Copy.Click
        Call GenDataGrid.Copy(PrcGrd)
    End Sub

    Private Sub Cut_Click(sender As Object,
                          e As EventArgs) Handles Cut.Click
        Call GenDataGrid.Cut(PrcGrd)
    End Sub

    Private Sub Help_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) Handles Help.Click
        Call ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub NewLst_Click(sender As Object,
                             e As EventArgs) Handles NewLst.Click
        PrcGrd.Rows.Clear()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object,
                              ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then Call GenForms.SetDark(Me, AppUseBlu)
        Dim prcTities As IntPtr
        Dim pcbNeeded, pcReturned As Integer
        Dim arry As String = ""
        ' Level 2 asks for records laid out like PortInfo. With a zero-size buffer this call only
        ' fills pcbNeeded.
        EnumPorts(arry, 2, prcTities, 0, pcbNeeded, pcReturned) ' get the buffer size needed
        prcTities = Marshal.AllocHGlobal(pcbNeeded + 1) 'allocate some memory
        arry = ""
        ' On success the buffer holds pcReturned records back to back, and pcReturned gives how
        ' many.
        If EnumPorts(arry, 2, prcTities, pcbNeeded, pcbNeeded, pcReturned) <> 0 Then
            ' The upper bound is pcReturned, so the loop fills entries 1 through pcReturned and
            ' entry 0 is not used.
            Dim Prtrs(pcReturned) As PortInfo
            Dim lpItem As IntPtr = prcTities
            For Idx As Int16 = 1 To pcReturned
                Prtrs(Idx) = Marshal.PtrToStructure(lpItem, GetType(PortInfo))
                ' Port names containing "\*" are left out of the destination list.
                If Not Prtrs(Idx).pPortName.Contains("\*") Then
                    PrtLst.Items.Add(Prtrs(Idx).pPortName) 'put this printer in the list
                End If
                ' Steps to the next record by the size of one PortInfo. The string pointers inside
                ' each record are turned into managed strings as each record is read.
                lpItem = New IntPtr(lpItem.ToInt64 + Marshal.SizeOf(GetType(PortInfo))) 'get next data
            Next
        End If
        ' Freed only after every record has been read, because the string pointers point into this
        ' same buffer.
        Marshal.FreeHGlobal(prcTities)
    End Sub

    ''' <summary>
    ''' Fields must keep this order and these types: three string pointers, then two integers,
    ''' matching the spooler's level-2 port record that PtrToStructure maps in sequence.
    ''' </summary>
    Public Structure PortInfo
        Dim pPortName As String
        Dim pMonitorName As String
        Dim pDescription As String
        Dim fPortType As Integer
        Dim Reserved As Integer
    End Structure

    Private Sub Paste_Click(sender As Object, e As EventArgs) Handles Paste.Click
        Call GenDataGrid.Paste(PrcGrd)
    End Sub

    Private Sub Print_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles Print.Click
        Call SupExtDataGrid.SendToBrowser(PrcGrd)
    End Sub

    Private Sub RowAdd_Click(ByVal sender As Object,
                             ByVal e As System.EventArgs) Handles RowAdd.Click
        Call GenDataGrid.RowAdd(PrcGrd)
    End Sub

    Private Sub RowDel_Click(ByVal sender As Object,
                             ByVal e As System.EventArgs) Handles RowDel.Click
        Call GenDataGrid.RowDelete(PrcGrd)
    End Sub

    Private Sub RowDown_Click(ByVal sender As Object,
                              ByVal e As System.EventArgs) Handles RowDown.Click
        Call GenDataGrid.MoveRowsDown(PrcGrd)
    End Sub

    Private Sub RowIns_Click(ByVal sender As Object,
                             ByVal e As System.EventArgs) Handles RowIns.Click
        Call GenDataGrid.RowInsert(PrcGrd)
    End Sub

    Private Sub RowUp_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles RowUp.Click
        Call GenDataGrid.MoveRowsUp(PrcGrd)
    End Sub

    ''' <summary>
    ''' Writes the grid as a .pfd file: a header line, a row-count line, then one line per row.
    ''' OpnLst reads the same layout back.
    ''' </summary>
    Private Sub SavLst_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles SavLst.Click
        Dim FleNam As New SaveFileDialog
        FleNam.Filter = "ZalvaVio Plot File Data (*.pfd)|*.pfd"
        FleNam.Title = "Designate Output File"
        If FleNam.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim PathName As String = FleNam.FileName
            ' Output mode replaces any existing file at this path.
            FileOpen(1, PathName, OpenMode.Output)
            PrintLine(1, "ZalvaVio Plot File Data 1.0")
            PrintLine(1, PrcGrd.RowCount.ToString)
            For Indx As Int16 = 0 To PrcGrd.RowCount - 1  ' On the current sheet
                Dim File As String = PrcGrd(0, Indx).Value    'File name
                Dim Port As String = PrcGrd(1, Indx).Value    'Print destination
                Dim Copy As String = PrcGrd(2, Indx).Value    'Number of copies
                Dim Paus As String = PrcGrd(3, Indx).Value    'Pause time
                ' A row is written as file|destination|copies|pause, for example
                ' C:\a.plt|LPT1|2|1.5.
                PrintLine(1, File & "|" & Port & "|" & Copy & "|" & Paus)
            Next
            FileClose(1)
        End If
    End Sub

    ''' <summary>
    ''' Loaded rows are appended after any rows already in the grid. If the header line does not
    ''' match exactly, nothing is loaded.
    ''' </summary>
    Private Sub OpnLst_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles OpnLst.Click
        Dim FleNam As New OpenFileDialog
        FleNam.Filter = "ZalvaVio Plot File Data (*.pfd)|*.pfd"
        FleNam.Title = "Select Data Source"
        If FleNam.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim PathName As String = FleNam.FileName
            FileOpen(1, PathName, OpenMode.Input)
            Try
            Dim Head As String = LineInput(1)         'read header record
            If Head = "ZalvaVio Plot File Data 1.0" Then
                Dim RowNum As Int16
                Input(1, RowNum)  'read number of rows
                For Idx As Int16 = 1 To RowNum
                    ' Each line is split on "|" and its first four fields fill the new row's four
                    ' columns.
                    Dim InpRow() As String = LineInput(1).Split("|")
                    PrcGrd.Rows.Add(InpRow(0), InpRow(1), InpRow(2), InpRow(3))
                Next
            End If
            Finally
            ' Runs even if reading fails, so file number 1 is released for the next open or save.
            FileClose(1)
            End Try
        End If
    End Sub

    Private Sub SrtAsc_Click(sender As Object, e As EventArgs) Handles SrtAsc.Click
        ' Sorts the grid on its first column, which holds the file names.
        Call GenDataGrid.Sort(PrcGrd, 0, "A")
    End Sub

End Class
