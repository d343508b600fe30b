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
        Dim P2 As System.Double
        Dim L1 As System.Int32
        Dim FU, AU As Int32
        Dim AD, R1 As System.String
        Dim oPso As PromptDoubleOptions
        Dim AA As PromptDoubleResult
        Dim KD As System.Collections.Generic.Dictionary(Of System.String, System.String)

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        FU = SupExtDatabase.ActDbs.Insunits
        ' A unitless drawing has no unit to convert into, so the command only reports it and ends.
        If FU = 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Current Drawing is Unitless (INSUNITS=0) !!!", True)
            GoTo X99
        End If
        ' The default alternate is meters when the drawing unit code is 2 and feet otherwise. A
        ' unit already stored in the registry through the Change option takes precedence over this
        ' default.
        L1 = IIf(FU = 2, UnitsValue.Meters, UnitsValue.Feet)
        AU = GenRegistry.RegGetValue("ZalvaVio", "GenAltUni", "AltSys", L1)
        P2 = SupExtUnits.UnitScale(AU, FU)
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> " &
                            "Current (" & SupExtUnits.UnitName(FU) & "), " &
                            "Alternate (" & SupExtUnits.UnitName(AU) & "), " &
                            "Scale (" & P2.ToString & ")", True)
        oPso = New PromptDoubleOptions(vbLf & "DS> Alternate Value:")
        oPso.Keywords.Add("Change")
        AA = SupExtEditor.ActEdt.GetDouble(oPso)
        If AA.Status = PromptStatus.OK Then
            ' The typed value times P2 is sent with a trailing carriage return, so it is entered
            ' at the command line as if typed and followed by Enter.
            AD = CStr(GenDouble.MultiplyBy(AA.Value, P2)) & vbCr
            SupExtEditor.SendCommand(SupExtEditor.ActEdt, AD, False, True, True)
            GoTo X99
        End If
        If AA.Status = PromptStatus.Keyword Then
            KD = New System.Collections.Generic.Dictionary(Of System.String, System.String)
            ' Unitless (0) and the current unit are left out. Each key starts with its unit code
            ' and a dot, which is parsed back below.
            For L1 = SupExtUnits.UnitMin To SupExtUnits.UnitMax
                If L1 = 0 Then GoTo X02
                If L1 = FU Then GoTo X02
                KD.Add(L1.ToString & ". " & SupExtUnits.UnitName(L1), "")
X02:
            Next
            R1 = AppSupport.SelectItem("Alternate Unit", KD, False)
            If GenStrings.IsValid(R1) Then
                ' The unit code is the text before the first dot of the chosen key, so a key like
                ' "14. name" gives 14.
                AU = CInt(R1.Substring(0, R1.IndexOf(".")))
                P2 = SupExtUnits.UnitScale(AU, FU)
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> " &
                            "Current (" & SupExtUnits.UnitName(FU) & "), " &
                            "Alternate (" & SupExtUnits.UnitName(AU) & "), " &
                            "Scale (" & P2.ToString & ")", True)
                ' Only the choice is stored and no value is sent, so the command must be run again
                ' to convert.
                GenRegistry.RegPutValue("ZalvaVio", "GenAltUni", "AltSys", AU)
            End If
        End If
X99:
    End Sub
End Module
