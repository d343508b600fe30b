' Shared state and helpers for an AutoCAD plug-in: constants and global lists, hover tooltip
' templates, a random number source, a point conversion and a modal list picker. Every field
' initializer runs once, when the module is first touched, so the hover templates are read through
' RegGetValue at that moment and keep those values afterwards unless code reassigns them. Both
' SelectItem overloads follow the same path: build a GenSelectCls dialog, centre it over the
' rectangle WindowsRect returns for ActEdt, fill its list, show it modally, read the choice, then
' dispose the form. AppUseBlu feeds GenForms.SetDark in both overloads.
Imports System.Drawing
Imports System.Windows.Forms

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Imports DotNetSupp

Public Module AppSupport

  ' Flag Costanti per la versione DEMO
  Public Const IsDemo As Boolean = False

  ' Lista Globale Colonne Attributi caricate
  ' Impostare dalla classe ClsAttCol
  Public OpnCol As New List(Of String)

  ' Nome Chiave Registry e Tabella Strutture Dati
  Public Const AppKey As String = "ZalvaVio"
  Public Const AppIni As String = "TP"
  Public Const AppSet As String = "AppGenSet"

#Region "Costanti di Identificativo degli Oggetti Aggregati"

  ''' <summary>
  ''' XData Tabella Custume permanente:
  ''' Identificativo base per Marcare gli Oggetti Aggregati composti da primitive di AutoCAD
  ''' Questa Xdata non viene gestita attraverso i DataBind della interfaccia CizDialog
  ''' La sua rimozione permanente dalla ersistenza della applicazione porta alla scomparsa dall'interfaccia
  ''' ma non porta ad un diretto avaria nella funzionalità dell'applicazione.
  ''' </summary>
  ''' <remarks></remarks>
  Public AppBlkOid As ObjectId = ObjectId.Null
  Public AppOidLst As List(Of ObjectId) = New List(Of ObjectId)

  ''' <summary>
  ''' Identificativo della Xdata che marca i gruppi di oggetti di AutoCAD
  ''' utilizzati per la creazione degli oggetti aggregati
  ''' </summary>
  ''' <remarks></remarks>
  Public Const AidCldSig As String = "DSPC_CLDOBJSIG"

#End Region

  Public AppPntDec As Integer = 8
  Public AppMidOrd As Double = 0.1
  ''' <summary>
  ''' Read by both SelectItem overloads, which pass it to GenForms.SetDark before showing the
  ''' dialog.
  ''' </summary>
  Public AppUseBlu As Boolean = False

#Region "Immagini Raster Posizioni e Regioni"

  ''' <summary>
  ''' Maps an ObjectId to an ImgDicType that pairs a signature string with a list of file names; it
  ''' starts empty and is filled elsewhere.
  ''' </summary>
  Public AppImgDic As Dictionary(Of ObjectId, ImgDicType) = New Dictionary(Of ObjectId, ImgDicType)
  Public AppImgOrg As Boolean = True

#End Region

#Region "Tooltip Hover Form"

  ''' <summary>
  ''' Each template is fetched through RegGetValue under AppKey and the "Hover" section. The
  ''' multi-line literal passed as the fourth argument is built with vbCrLf so each field sits on
  ''' its own line, and the angle-bracket tokens mark the values to insert.
  ''' </summary>
  Public HovTxt As String = RegGetValue(AppKey, "Hover", "TxtStr", "T: <ObjType>" & vbCrLf _
                                                                 & "T: <Text>")
  Public HovMtx As String = RegGetValue(AppKey, "Hover", "MtxStr", "T: <ObjType>" & vbCrLf _
                                                                 & "T: <Text>")
  Public HovPnt As String = RegGetValue(AppKey, "Hover", "PntStr", "T: <ObjType>" & vbCrLf _
                                                                 & "C: <NodeX>,<NodY>")
  Public HovLin As String = RegGetValue(AppKey, "Hover", "LinStr", "T: <ObjType>" & vbCrLf _
                                                                 & "B: <StartX>,<StartY>" & vbCrLf _
                                                                 & "E: <EndX>,<EndY>" & vbCrLf _
                                                                 & "A: <Angle>" & vbCrLf _
                                                                 & "L: <Length2D>")
  Public HovArc As String = RegGetValue(AppKey, "Hover", "ArcStr", "T: <ObjType>" & vbCrLf _
                                                                 & "C: <CenterX>,<CenterY>" & vbCrLf _
                                                                 & "R: <Radius>" & vbCrLf _
                                                                 & "L: <Length>")
  Public HovCir As String = RegGetValue(AppKey, "Hover", "CirStr", "T: <ObjType>" & vbCrLf _
                                                                 & "C: <CenterX>,<CenterY>" & vbCrLf _
                                                                 & "R: <Radius>")
  Public HovLwp As String = RegGetValue(AppKey, "Hover", "LwpStr", "T: <ObjType>" & vbCrLf _
                                                                 & "V: <NumVertices>" & vbCrLf _
                                                                 & "A: <Area>" & vbCrLf _
                                                                 & "L: <Length2D>")
  Public HovSpl As String = RegGetValue(AppKey, "Hover", "SplStr", "T: <ObjType>" & vbCrLf _
                                                                 & "A: <Area>" & vbCrLf _
                                                                 & "B: <MinElv>" & vbCrLf _
                                                                 & "T: <MaxElv>")
  Public HovMln As String = RegGetValue(AppKey, "Hover", "MlnStr", "T: <ObjType>" & vbCrLf _
                                                                 & "V: <NumVertices>")
  Public HovPl3 As String = RegGetValue(AppKey, "Hover", "Pl3Str", "T: <ObjType>" & vbCrLf _
                                                                 & "A: <Area>" & vbCrLf _
                                                                 & "B: <MinElv>" & vbCrLf _
                                                                 & "T: <MaxElv>")
  Public HovPl2 As String = RegGetValue(AppKey, "Hover", "Pl2Str", "T: <ObjType>" & vbCrLf _
                                                                 & "A: <Area>" & vbCrLf _
                                                                 & "L: <Length2D>")
  Public HovSo3 As String = RegGetValue(AppKey, "Hover", "So3Str", "T: <ObjType>" & vbCrLf _
                                                                 & "A: <Area>" & vbCrLf _
                                                                 & "V: <Volume>")
  Public HovFac As String = RegGetValue(AppKey, "Hover", "FacStr", "T: <ObjType>" & vbCrLf _
                                                                 & "B: <MinElv>" & vbCrLf _
                                                                 & "T: <MaxElv>")
  Public HovTbl As String = RegGetValue(AppKey, "Hover", "TblStr", "T: <ObjType>" & vbCrLf _
                                                                 & "R: <Rows>" & vbCrLf _
                                                                 & "C: <Cols>")
  Public HovImg As String = RegGetValue(AppKey, "Hover", "ImgStr", "T: <ObjType>" & vbCrLf _
                                                                 & "S: <SourceFile>")
  ''' <summary>
  ''' The block template adds a dashed separator line before the &lt;AttrColl&gt; token, which sits
  ''' alone on the last line.
  ''' </summary>
  Public HovIns As String = RegGetValue(AppKey, "Hover", "InsStr", "T: <ObjType>" & vbCrLf _
                                                                 & "N: <Name>" & vbCrLf _
                                                                 & "L: <Layer>" & vbCrLf _
                                                                 & "R: <Rotation>" & vbCrLf _
                                                                 & "-----------------------------" & vbCrLf _
                                                                 & "<AttrColl>")
  Public HovEna As Boolean = False
  Public HovNes As Boolean = False

#End Region

  ''' <summary>
  ''' DateTime.Now.Ticks is a Long far beyond the Integer range, so the Mod keeps it between 0 and
  ''' Integer.MaxValue - 1 and CInt cannot overflow when the seed is formed.
  ''' </summary>
  Private ObjRnd As Random = New Random(CInt(DateTime.Now.Ticks Mod Integer.MaxValue))

  ''' <summary>
  ''' Random.Next excludes its upper bound, so High + 1 makes High reachable: the defaults give 1 to
  ''' 100 inclusive, and Low = High always returns Low. High must be below Integer.MaxValue, because
  ''' High + 1 is computed as an Integer.
  ''' </summary>
  Public Function GetRandomNumber(Optional ByVal Low As Integer = 1, Optional ByVal High As Integer = 100) As Integer
    Return ObjRnd.Next(Low, High + 1)
  End Function

  ''' <summary>
  ''' Copies X, Y and Z one by one into an AutoCAD Point3d.
  ''' </summary>
  Public Function O2N(ByVal OldPnt As GenTypeDef.PointXYZ) As Point3d
    Return New Point3d(OldPnt.X, OldPnt.Y, OldPnt.Z)
  End Function

  ''' <summary>
  ''' Returns "" when the dialog is not closed with OK. With RetMul False it returns the single
  ''' selected text. With RetMul True it joins the selected items in list order, adding "¦" before
  ''' an item whenever IsValid accepts the text built so far.
  ''' </summary>
  Public Function SelectItem(ByVal Title As String, ByVal StrLst As List(Of String), ByVal RetMul As Boolean) As String
    SelectItem = ""
    '--- Calcola la posizione della applicazione
    With WindowsRect(ActEdt)
      '--- Definisce la posizione del dialogo
      Dim Ads = New GenSelectCls() : GenForms.SetDark(Ads, AppUseBlu)

      Dim Val As String
      Dim Itm As String
      ' Plain strings carry no description, so this overload hides the description label and text
      ' box.
      With Ads.DesLbl : .Visible = False : End With
      With Ads.DesTxt : .Visible = False : End With
      Ads.Top = .Top + (.Height - Ads.Height) / 2
      Ads.Left = .Left + (.Width - Ads.Width) / 2
      Ads.Text = Title
      For Each Val In StrLst
        Ads.LstBox.Items.Add(Val)
        ' DesTxt is cleared on every pass, so it ends empty whatever the list holds.
        With Ads.DesTxt : .Text = "" : End With
      Next
      ' MultiExtended allows Shift and Ctrl selection, which is what makes the joined return value
      ' possible.
      If RetMul Then
        Ads.LstBox.SelectionMode = SelectionMode.MultiExtended
      Else
        Ads.LstBox.SelectionMode = SelectionMode.One
      End If

      ' ShowModalDialog blocks until the form closes, so DialogResult and the selection are read
      ' only after the user has finished.
      Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(Ads)
      If Ads.DialogResult = System.Windows.Forms.DialogResult.OK Then
        If Not RetMul Then
          SelectItem = Ads.LstBox.Text
        Else
          For Each Itm In Ads.LstBox.SelectedItems
            SelectItem &= IIf(IsValid(SelectItem), "¦", "")
            SelectItem &= Itm
          Next
        End If
        ' The form is disposed on both branches. Nothing is read from it after these calls.
        Ads.Dispose()
        Ads = Nothing
      Else
        Ads.Dispose()
      End If
    End With
  End Function

  ''' <summary>
  ''' Lists the dictionary keys and returns keys, not values. The description controls keep their
  ''' designer visibility here because this overload never hides them.
  ''' </summary>
  Public Function SelectItem(ByVal Title As String, ByVal StrDic As Dictionary(Of String, String), ByVal RetMul As Boolean) As String
    SelectItem = ""
    '--- Calcola la posizione della applicazione
    With WindowsRect(ActEdt)
      '--- Definisce la posizione del dialogo
      Dim Ads = New GenSelectCls() : GenForms.SetDark(Ads, AppUseBlu)

      Dim Val As KeyValuePair(Of String, String)
      Dim Itm As String
      Ads.Top = .Top + (.Height - Ads.Height) / 2
      Ads.Left = .Left + (.Width - Ads.Width) / 2
      Ads.Text = Title
      For Each Val In StrDic
        Ads.LstBox.Items.Add(Val.Key)
        ' Each pass overwrites DesTxt, so it ends with the last entry's value: {"A":"x","B":"y"}
        ' leaves "y" showing.
        With Ads.DesTxt : .Text = Val.Value : End With
      Next
      If RetMul Then
        Ads.LstBox.SelectionMode = SelectionMode.MultiExtended
      Else
        Ads.LstBox.SelectionMode = SelectionMode.One
      End If

      Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(Ads)
      If Ads.DialogResult = System.Windows.Forms.DialogResult.OK Then
        If Not RetMul Then
          SelectItem = Ads.LstBox.Text
        Else
          For Each Itm In Ads.LstBox.SelectedItems
            SelectItem &= IIf(IsValid(SelectItem), "¦", "")
            SelectItem &= Itm
          Next
        End If
        Ads.Dispose()
        Ads = Nothing
      Else
        Ads.Dispose()
      End If
    End With
  End Function

  ''' <summary>
  ''' CurEdt is not used; the result is the constant 24.3 for any editor.
  ''' </summary>
  Public Function VersionMax(ByVal CurEdt As Editor) As Single
    Return 24.3
  End Function

  Public DiaRes As String
  Public FrmOpt As String
  Public OpnIns As Boolean
  Public CmdLay As Boolean

  ''' <summary>
  ''' Value type stored in AppImgDic. A default instance has FilLst set to Nothing, so a list must
  ''' be assigned before items are added.
  ''' </summary>
  Public Structure ImgDicType
    Dim DwgSig As String
    Dim FilLst As List(Of String)
  End Structure

End Module
