' Shared state and helpers for a BricsCAD plugin: application constants, globals that commands
' read and write, and the hover tooltip templates. Each hover template is read through RegGetValue
' under AppKey and the "Hover" section, with a built-in template passed as the last argument. The
' templates are assigned when the module is first used. The two SelectItem overloads show a
' GenSelectCls list dialog centred on the editor window and return the chosen text. Multiple
' choices are joined with "¦".
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Module AppSupport
    '---------------------------------------------------------------------
    Public Const AppKey = "ZalvaVio"
    Public Const AppIni = "TP"
    Public Const AppSet = "AppGenSet"
    Public Const AidCldSig = "DSPC_CLDOBJSIG"
    Public Const IsDemo = False
    Public OpnIns As Boolean
    Public OpnCol As New List(Of String)
    Public DiaRes As String
    Public FrmOpt As String
    Public CmdLay As Boolean
    Public AppBlkOid As ObjectId = ObjectId.Null
    Public AppOidLst As New List(Of ObjectId)
    Public AppPntDec As Integer = 8
    Public AppMidOrd As Double = 0.1
    Public AppUseBlu As Boolean = False
    ''' <summary>
    ''' The CurEdt argument is ignored, so every caller gets the fixed value 23.99.
    ''' </summary>
    Public Function VersionMax(CurEdt As Editor) As Single
        Return 23.99
    End Function
    '---------------------------------------------------------------------
    Public Structure ImgDicType
        ''' <summary>
        ''' Identifying string stored with each AppImgDic entry.
        ''' </summary>
        Dim DwgSig As String
        ''' <summary>
        ''' A new ImgDicType leaves FilLst as Nothing, so code must assign a list before adding to
        ''' it.
        ''' </summary>
        Dim FilLst As List(Of String)
    End Structure
    ''' <summary>
    ''' Keyed by ObjectId, so each drawing object maps to at most one ImgDicType entry.
    ''' </summary>
    Public AppImgDic As New Dictionary(Of ObjectId, ImgDicType)
    Public AppImgOrg As Boolean = True
    '---------------------------------------------------------------------
    Public HovEna As Boolean
    Public HovNes As Boolean
    '---------------------------------------------------------------------
    Public HovArc As String = RegGetValue(AppKey, "Hover", "ArcStr", "T: <ObjType>" &
        vbNewLine & "C: <CenterX>,<CenterY>" & vbNewLine & "R: <Radius>" & vbNewLine & "L: <Length>")
    '---------------------------------------------------------------------
    Public HovCir As String = RegGetValue(AppKey, "Hover", "CirStr", "T: <ObjType>" &
        vbNewLine & "C: <CenterX>,<CenterY>" & vbNewLine & "R: <Radius>")
    '---------------------------------------------------------------------
    Public HovFac As String = RegGetValue(AppKey, "Hover", "FacStr", "T: <ObjType>" &
        vbNewLine & "B: <MinElv>" & vbNewLine & "T: <MaxElv>")
    '---------------------------------------------------------------------
    Public HovImg As String = RegGetValue(AppKey, "Hover", "ImgStr", "T: <ObjType>" &
        vbNewLine & "S: <SourceFile>")
    '---------------------------------------------------------------------
    Public HovIns As String = RegGetValue(AppKey, "Hover", "InsStr", "T: <ObjType>" &
        vbNewLine & "N: <Name>" & vbNewLine & "L: <Layer>" & vbNewLine & "R: <Rotation>" & vbNewLine &
        "-----------------------------" & vbNewLine & "<AttrColl>")
    '---------------------------------------------------------------------
    Public HovLin As String = RegGetValue(AppKey, "Hover", "LinStr", "T: <ObjType>" &
        vbNewLine & "B: <StartX>,<StartY>" & vbNewLine & "E: <EndX>,<EndY>" & vbNewLine & "A: <Angle>" & vbNewLine & "L: <Length2D>")
    '---------------------------------------------------------------------
    Public HovLwp As String = RegGetValue(AppKey, "Hover", "LwpStr", "T: <ObjType>" &
        vbNewLine & "V: <NumVertices>" & vbNewLine & "A: <Area>" & vbNewLine & "L: <Length2D>")
    '---------------------------------------------------------------------
    Public HovMln As String = RegGetValue(AppKey, "Hover", "MlnStr", "T: <ObjType>" &
        vbNewLine & "V: <NumVertices>")
    '---------------------------------------------------------------------
    Public HovMtx As String = RegGetValue(AppKey, "Hover", "MtxStr", "T: <ObjType>" &
        vbNewLine & "T: <Text>")
    '---------------------------------------------------------------------
    Public HovPl2 As String = RegGetValue(AppKey, "Hover", "Pl2Str", "T: <ObjType>" &
        vbNewLine & "A: <Area>" & vbNewLine & "L: <Length2D>")
    '---------------------------------------------------------------------
    Public HovPl3 As String = RegGetValue(AppKey, "Hover", "Pl3Str", "T: <ObjType>" &
        vbNewLine & "A: <Area>" & vbNewLine & "B: <MinElv>" & vbNewLine & "T: <MaxElv>")
    '---------------------------------------------------------------------
    Public HovPnt As String = RegGetValue(AppKey, "Hover", "PntStr", "T: <ObjType>" &
        vbNewLine & "C: <NodeX>,<NodeY>")
    '---------------------------------------------------------------------
    Public HovSo3 As String = RegGetValue(AppKey, "Hover", "So3Str", "T: <ObjType>" &
        vbNewLine & "A: <Area>" & vbNewLine & "V: <Volume>")
    '---------------------------------------------------------------------
    Public HovSpl As String = RegGetValue(AppKey, "Hover", "SplStr", "T: <ObjType>" &
        vbNewLine & "A: <Area>" & vbNewLine & "B: <MinElv>" & vbNewLine & "T: <MaxElv>")
    '--------------------------------------------------------------------
    Public HovTbl As String = RegGetValue(AppKey, "Hover", "TblStr", "T: <ObjType>" &
        vbNewLine & "R: <Rows>" & vbNewLine & "C: <Cols>")
    '---------------------------------------------------------------------
    Public HovTxt As String = RegGetValue(AppKey, "Hover", "TxtStr", "T: <ObjType>" &
        vbNewLine & "T: <Text>")
    '---------------------------------------------------------------------
    Private ObjRnd As New Random(CInt(DateTime.Now.Ticks Mod Integer.MaxValue))
    ''' <summary>
    ''' ObjRnd is seeded with Ticks Mod Integer.MaxValue, which keeps the seed inside Integer range
    ''' for CInt. Random.Next excludes its upper bound, so adding 1 makes High inclusive: the
    ''' defaults give 1 to 100. If High is Integer.MaxValue, the addition overflows.
    ''' </summary>
    Function GetRandomNumber(Optional Low As Integer = 1, Optional High As Integer = 100) As Integer
        Return ObjRnd.Next(Low, High + 1)
    End Function
    '---------------------------------------------------------------------
    Public Function O2N(OldPnt As PointXYZ) As Point3d
        ' Copies each coordinate of the PointXYZ into a Teigha Point3d.
        Return New Point3d(OldPnt.X, OldPnt.Y, OldPnt.Z)
    End Function
    '---------------------------------------------------------------------
    Public Function SelectItem(Title As String, StrLst As List(Of String), RetMul As Boolean) As String
        ' Stays "" when the dialog is cancelled, so an empty result means no choice was made.
        Dim RetStr As String = ""
        Dim WinRec = WindowsRect(ActEdt)
        Dim ObjDia As New GenSelectCls
        ' AppUseBlu is passed on to GenForms.SetDark for the dialog's styling.
        GenForms.SetDark(ObjDia, AppUseBlu)
        With ObjDia
            ' A plain string list has no descriptions, so the description label and box are
            ' hidden.
            .DesLbl.Visible = False
            .DesTxt.Visible = False
            ' Centres the dialog over the window. With Top 100, Height 800 and a dialog Height
            ' 400, this gives 100 + (800 - 400) / 2 = 300. The "/" operator yields a Double, which
            ' is then converted back to an Integer.
            .Top = WinRec.Top + (WinRec.Height - .Height) / 2
            .Left = WinRec.Left + (WinRec.Width - .Width) / 2
            .Text = Title
            For Each Str As String In StrLst
                .LstBox.Items.Add(Str)
                .DesTxt.Text = ""
            Next
            ' MultiExtended lets the user pick several items with Shift and Ctrl; One allows only
            ' a single item.
            If RetMul Then
                .LstBox.SelectionMode = SelectionMode.MultiExtended
            Else
                .LstBox.SelectionMode = SelectionMode.One
            End If
            ' Blocks until the dialog closes, so DialogResult is final when read below.
            Application.ShowModalDialog(ObjDia)
            If .DialogResult = DialogResult.OK Then
                If Not RetMul Then
                    ' In single mode, ListBox.Text is the text of the selected item.
                    RetStr = .LstBox.Text
                Else
                    For Each ItmStr As String In .LstBox.SelectedItems
                        ' A separator goes in only after RetStr already holds text, as judged by
                        ' IsValid. Picking A, B and C returns "A¦B¦C".
                        RetStr &= IIf(IsValid(RetStr), "¦", "") : RetStr &= ItmStr
                    Next
                End If
                ' The With block holds its own reference to the dialog, so .Dispose below still
                ' reaches it after this variable is cleared.
                ObjDia = Nothing
            End If
            ' Runs whether the dialog was accepted or cancelled.
            .Dispose()
        End With
        Return RetStr
    End Function
    '---------------------------------------------------------------------
    Public Function SelectItem(Title As String, StrDic As Dictionary(Of String, String), RetMul As Boolean) As String
        Dim RetStr As String = ""
        Dim WinRec = WindowsRect(ActEdt)
        Dim ObjDia As New GenSelectCls
        GenForms.SetDark(ObjDia, AppUseBlu)
        With ObjDia
            .Top = WinRec.Top + (WinRec.Height - .Height) / 2
            .Left = WinRec.Left + (WinRec.Width - .Width) / 2
            .Text = Title
            For Each ItmLst In StrDic
                .LstBox.Items.Add(ItmLst.Key)
                .DesTxt.Text = ""
            Next
            ' Copied to a local so the handler below can refer to the description box.
            Dim DesBox = .DesTxt
            AddHandler .LstBox.SelectedIndexChanged,
                Sub(Snd As Object, Arg As EventArgs)
                    ' ListBox.Text follows the selected item; with several selected, it gives the
                    ' first one.
                    Dim SelKey As String = DirectCast(Snd, ListBox).Text
                    ' Shows "" when nothing is selected or the key is missing, instead of failing
                    ' the dictionary lookup.
                    DesBox.Text = If(SelKey IsNot Nothing AndAlso StrDic.ContainsKey(SelKey), StrDic(SelKey), "")
                End Sub
            If RetMul Then
                .LstBox.SelectionMode = SelectionMode.MultiExtended
            Else
                .LstBox.SelectionMode = SelectionMode.One
            End If
            Application.ShowModalDialog(ObjDia)
            If .DialogResult = DialogResult.OK Then
                If Not RetMul Then
                    ' Returns the key, not the description, of the single chosen item.
                    RetStr = .LstBox.Text
                Else
                    For Each ItmStr As String In .LstBox.SelectedItems
                        ' Joins the chosen keys with "¦", in the same way as the list overload.
                        RetStr &= IIf(IsValid(RetStr), "¦", "") : RetStr &= ItmStr
                    Next
                End If
                ObjDia = Nothing
            End If
            .Dispose()
        End With
        Return RetStr
    End Function

    '---------------------------------------------------------------------
End Module
