' Helps enter values in a second unit. It reads the drawing's INSUNITS and takes the alternate
' unit from the registry; when none is stored, the default is meters for feet drawings and feet
' otherwise. It then prompts for a value in that unit. A typed number is multiplied by the factor
' SupExtUnits.UnitScale gives for the alternate and current units, and sent to the command line as
' typed input. The Change keyword instead lets the user pick and store a different alternate unit.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports SupExt
Imports SupExt.SupExtDatabase
Imports SupExt.SupExtEditor
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Teigha.DatabaseServices

Partial Public Module MiscCmdUtils
    Public Sub AltUnits()
        Dim UniScl As System.Double
        Dim UniCod As System.Int32
        Dim FU, AU As Int32
        Dim CmdStr, SelKey As System.String
        Dim oPso As PromptDoubleOptions
        Dim DblRes As PromptDoubleResult
        Dim UniDic As System.Collections.Generic.Dictionary(Of System.String, System.String)

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        FU = SupExtDatabase.ActDbs.Insunits
        ' A unitless drawing stops here, because there is no current unit to form a scale with.
        If FU = UnitsValue.Undefined Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Current Drawing is Unitless (INSUNITS=0) !!!", True)
            GoTo X99
        End If
        UniCod = IIf(FU = UnitsValue.Feet, UnitsValue.Meters, UnitsValue.Feet)
        ' A stored AltSys value under ZalvaVio/GenAltUni takes precedence; UniCod is used only
        ' when nothing is stored.
        AU = GenRegistry.RegGetValue("ZalvaVio", "GenAltUni", "AltSys", UniCod)
        UniScl = SupExtUnits.UnitScale(AU, FU)
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> " &
                            "Current (" & SupExtUnits.UnitName(FU) & "), " &
                            "Alternate (" & SupExtUnits.UnitName(AU) & "), " &
                            "Scale (" & UniScl.ToString & ")", True)
        oPso = New PromptDoubleOptions(vbLf & "DS> Alternate Value:")
        oPso.Keywords.Add("Change")
        DblRes = SupExtEditor.ActEdt.GetDouble(oPso)
        If DblRes.Status = PromptStatus.OK Then
            ' The typed value times UniScl is sent with a trailing carriage return, so it is entered
            ' at the command line as if typed and followed by Enter.
            CmdStr = CStr(GenDouble.MultiplyBy(DblRes.Value, UniScl)) & vbCr
            SupExtEditor.SendCommand(SupExtEditor.ActEdt, CmdStr, False, True, True)
            GoTo X99
        End If
        If DblRes.Status = PromptStatus.Keyword Then
            UniDic = New System.Collections.Generic.Dictionary(Of System.String, System.String)
            ' The list offers every unit code from UnitMin to UnitMax except Undefined and the
            ' current unit. Each key is the code, a period, a space and the unit name.
            For UniCod = SupExtUnits.UnitMin To SupExtUnits.UnitMax
                If UniCod = UnitsValue.Undefined Then GoTo X02
                If UniCod = FU Then GoTo X02
                UniDic.Add(UniCod.ToString & ". " & SupExtUnits.UnitName(UniCod), "")
X02:
            Next
            SelKey = AppSupport.SelectItem("Alternate Unit", UniDic, False)
            If GenStrings.IsValid(SelKey) Then
                ' The code is read from the key text before the first period: a key starting "14.
                ' " gives IndexOf 2 and AU 14. The new choice is only echoed and stored; no value
                ' is converted in this run.
                AU = CInt(SelKey.Substring(0, SelKey.IndexOf(".")))
                UniScl = SupExtUnits.UnitScale(AU, FU)
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> " &
                            "Current (" & SupExtUnits.UnitName(FU) & "), " &
                            "Alternate (" & SupExtUnits.UnitName(AU) & "), " &
                            "Scale (" & UniScl.ToString & ")", True)
                GenRegistry.RegPutValue("ZalvaVio", "GenAltUni", "AltSys", AU)
            End If
        End If
X99:
    End Sub
End Module
