Imports System.IO
Imports System.Diagnostics
Imports System.Reflection
Imports DotNetSupp
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenForms

Public NotInheritable Class AppAbout
    Private Sub Accept_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' SetDark runs only when DarkTheme returns True for the value from ActEdt.
        If DarkTheme(ActEdt()) = True Then
            SetDark(Me, AppUseBlu)
        End If

        Dim applicationTitle As String
        Dim dllpath As String
        Dim dllinf As FileVersionInfo

        ' When IsValid rejects the title, the assembly name without extension is used, so
        ' "MyApp.exe" gives "MyApp".
        If IsValid(My.Application.Info.Title) = True Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        PrdNam.Text = My.Application.Info.ProductName
        ' Version and date both come from the executing assembly's file on disk.
        dllpath = System.Reflection.Assembly.GetExecutingAssembly().Location
        dllinf = FileVersionInfo.GetVersionInfo(dllpath)
        FilVer.Text = String.Format("Version {0}", dllinf.FileVersion.ToString)
        ' The last write time is formatted with the current culture's default format.
        DllDat.Text = New System.IO.FileInfo(dllpath).LastWriteTime.ToString
        CpyWrt.Text = My.Application.Info.Copyright
        ComNam.Text = My.Application.Info.CompanyName
        PrdDes.Text = My.Application.Info.Description

    End Sub
End Class
