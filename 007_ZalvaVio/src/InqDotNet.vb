Imports System.Reflection
Imports DotNetSupp
''' <summary>
''' Lists every assembly in the current AppDomain, one grid row each, in the order GetAssemblies
''' returns them.
''' </summary>
Public Class InqDotNet
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)          'use dark theme
        Dim AsmNam As String                                      'assembly short name
        Dim AsmVer As String                                      'assembly version
        Dim AsmLoc As String                                      'assembly location
        Dim Buf As String
        Dim LftPar As Integer
        Dim RgtPar As Integer
        Dim AsmAll() As System.Reflection.Assembly

        ' Read once at load, so assemblies loaded afterwards show only when the dialog is
        ' reopened.
        AsmAll = AppDomain.CurrentDomain.GetAssemblies                    'get all DLLs
        For Each Item As Assembly In AsmAll
            AsmNam = Item.ManifestModule.Name                 'name
            AsmLoc = Item.ManifestModule.FullyQualifiedName   'location
            Buf = Item.FullName
            LftPar = Buf.IndexOf("Version=")                  'start of version
            RgtPar = Buf.IndexOf(",", LftPar)                 'first comma after version
            AsmVer = Buf.Substring(LftPar + 8, RgtPar - LftPar - 8)
            DisGrd.Rows.Add({AsmNam, AsmVer, AsmLoc})         'add to grid
        Next
    End Sub
    Private ObjKey As String = "InqDotNet"               'for help file
    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
End Class
