' Stand-in for the maker's support library DotNetSupp (not to be had): DirTreeX, the folder tree
' that ZalvaVio's file dialogs place. A tree of this machine's drives and folders under a "Root"
' node; choosing a folder raises PathSelected and Path gives its full path.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Public Class DirTreeX
    Inherits UserControl

    ''' <summary>
    ''' The tree itself, for callers that set its images.
    ''' </summary>
    Public WithEvents TreVue As New TreeView

    ''' <summary>
    ''' Light icons (root, drive, folder, open folder) for a dark theme.
    ''' </summary>
    Public ReadOnly ImgLgt As ImageList = MakeImages(Color.FromArgb(235, 235, 235))

    ' Dark icons, shown until a caller picks the light ones.
    Private ReadOnly ImgDrk As ImageList = MakeImages(Color.FromArgb(60, 60, 60))

    Private Const RootName As String = "Root"
    Private Const Dummy As String = "*"

    ''' <summary>
    ''' Raised when a node is chosen; Path then holds its folder.
    ''' </summary>
    Public Event PathSelected As EventHandler

    Public Sub New()
        TreVue.Dock = DockStyle.Fill
        TreVue.HideSelection = False
        TreVue.ImageList = ImgDrk
        Controls.Add(TreVue)
        Dim RootNod As TreeNode = TreVue.Nodes.Add(RootName, "Computer", 0, 0)
        RootNod.Tag = RootName
        For Each Drv As String In DriveRoots()
            AddFolderNode(RootNod.Nodes, Drv, Drv, 1)
        Next
        RootNod.Expand()
        TreVue.SelectedNode = RootNod
    End Sub

    ''' <summary>
    ''' The full path of the chosen folder, "Root" while the root node is chosen.
    ''' </summary>
    Public ReadOnly Property Path As String
        Get
            If TreVue.SelectedNode Is Nothing Then Return RootName
            Return CStr(TreVue.SelectedNode.Tag)
        End Get
    End Property

    ' The drives to show: the fixed, removable, network and optical drives that are ready; on a
    ' system without drive letters, its root and the user's home folder.
    Private Shared Function DriveRoots() As List(Of String)
        Dim Res As New List(Of String)
        If System.IO.Path.DirectorySeparatorChar = "\"c Then
            For Each Drv As DriveInfo In DriveInfo.GetDrives
                Select Case Drv.DriveType
                    Case DriveType.Fixed, DriveType.Removable, DriveType.Network, DriveType.CDRom
                        If Drv.IsReady Then Res.Add(Drv.RootDirectory.FullName)
                End Select
            Next
        Else
            Res.Add("/")
            Dim Hom As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            If Hom <> "" AndAlso Directory.Exists(Hom) Then Res.Add(Hom)
        End If
        Return Res
    End Function

    ' Adds a folder node with a placeholder child, so that it can be expanded before its
    ' subfolders are read.
    Private Shared Sub AddFolderNode(ByVal Nds As TreeNodeCollection, ByVal FullPath As String, ByVal Text As String, ByVal ImgIdx As Integer)
        Dim Nod As TreeNode = Nds.Add(FullPath, Text, ImgIdx, If(ImgIdx = 2, 3, ImgIdx))
        Nod.Tag = FullPath
        Nod.Nodes.Add(Dummy)
    End Sub

    Private Sub TreVue_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles TreVue.BeforeExpand
        Dim Nod As TreeNode = e.Node
        If Nod.Nodes.Count <> 1 OrElse Nod.Nodes(0).Text <> Dummy Then Exit Sub
        Nod.Nodes.Clear()
        Dim Subs() As String
        Try
            Subs = Directory.GetDirectories(CStr(Nod.Tag))
        Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is IOException
            Exit Sub
        End Try
        Array.Sort(Subs, StringComparer.OrdinalIgnoreCase)
        For Each SubDir As String In Subs
            Dim Inf As New DirectoryInfo(SubDir)
            If (Inf.Attributes And (FileAttributes.Hidden Or FileAttributes.System)) <> 0 Then Continue For
            AddFolderNode(Nod.Nodes, Inf.FullName, Inf.Name, 2)
        Next
    End Sub

    Private Sub TreVue_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreVue.AfterSelect
        RaiseEvent PathSelected(Me, EventArgs.Empty)
    End Sub

    ' Four 16 pixel icons in one color: computer, drive, folder, open folder.
    Private Shared Function MakeImages(ByVal Col As Color) As ImageList
        Dim Res As New ImageList With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
        For Idx As Integer = 0 To 3
            Dim Bmp As New Bitmap(16, 16)
            Using Gra As Graphics = Graphics.FromImage(Bmp), Pen As New Pen(Col), Brs As New SolidBrush(Col)
                Gra.Clear(Color.Transparent)
                Select Case Idx
                    Case 0
                        Gra.DrawRectangle(Pen, 2, 2, 11, 8)
                        Gra.FillRectangle(Brs, 5, 12, 6, 2)
                    Case 1
                        Gra.DrawRectangle(Pen, 1, 5, 13, 6)
                        Gra.FillRectangle(Brs, 11, 8, 2, 2)
                    Case 2
                        Gra.DrawRectangle(Pen, 1, 4, 13, 9)
                        Gra.FillRectangle(Brs, 1, 2, 6, 2)
                    Case 3
                        Gra.DrawRectangle(Pen, 1, 4, 13, 9)
                        Gra.FillRectangle(Brs, 1, 2, 6, 2)
                        Gra.DrawLine(Pen, 3, 7, 14, 7)
                End Select
            End Using
            Res.Images.Add(Bmp)
        Next
        Return Res
    End Function

End Class
