' A Windows form builds an HTML report of layer properties from the LayDat table, shows it in the
' WebWin browser control, and lets the user print it, copy it, send it to Excel or Word, or save
' it. Load restores settings from the registry and fills the field grid and sort lists. It then
' calls CollectLayerData and ReportGenerate, and later option changes rerun that same pair once
' IsInit is False. ReportGenerate sorts through a DataView, writes the page to one temp file and
' loads WebWin from it. Saving copies that file, and closing the form stores the settings and
' deletes it.
Imports System.IO
Imports System.Text
Imports DotNetSupp
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenColor
Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenForms

Public Class LayReport

    ''' <summary>
    ''' Stays True until the end of MainForm_Load, so events raised while controls are filled there
    ''' do not rebuild the report early.
    ''' </summary>
    Dim IsInit As Boolean = True                                'Boolean indicating if Form is Initialized

    ''' <summary>
    ''' DataView sort expression such as "Name ASC, Color DESC"; only SrtPrc_Click replaces it, and
    ''' ReportGenerate applies it on every rebuild.
    ''' </summary>
    Dim SrtStr As String = "Name ASC"                           'String holding results of Sorting
    ''' <summary>
    ''' Used as the registry key for this report's own settings and as the help topic passed to
    ''' ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "LayTblRep"                          'String holding Registry Key to Report Controls
    Dim LayDat As New DataTable                                 'DataTable hold Layer Data
    ''' <summary>
    ''' One fixed temp file, overwritten on each rebuild, used as the source for Save and deleted on
    ''' close.
    ''' </summary>
    Dim TmpHtm As String = Path.GetTempPath + "tempfile.htm"    'String holding the temporary html file

    ''' <summary>
    ''' Order here sets the order of the field grid rows, the sort lists and the header cells; the
    ''' row loop in ReportGenerate emits data cells in the same order, so a new field needs an entry
    ''' here and a matching branch there.
    ''' </summary>
    Dim HdrLst As New List(Of String)(New String() {"Status", "Name", "Off", "Frozen", "Locked",
                                                    "Color", "Linetype", "Lineweight", "Transparency",
                                                    "PlotStyle", "Plot", "NewVP", "Description"})


    ''' <summary>
    ''' These paired True/False strings are inserted as base64 PNG data into the img tags built by
    ''' ReportGenerate, picked per row by the matching Boolean column when UseTxt is unchecked.
    ''' </summary>
    Dim FrzFal As String = "iVBORw0KGgoAAAANSUhEUgAAAA0AAAANCAIAAAD9iXMrAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAgNJREFUKFNj/PGn/u/nZ1wCs+4+Kcnf4Lj1sjgDGCQYnEg3OmJhvuL+zTAhllcMv/7WPX7X2LVzgVXHtu5t00/drP74NvXklaKODV3RU6a3ray/czXg4107hv///7dvXxg1e/Wl+7U/Pmd+/5Dy7V3c19eRX14Enb2QMHVD2bo9qUA1DMfu9Vl3br94v+7Hl+zvH9O+vUv49jry64vgL099Pz9yP306PHry1P1Hohgm7p3XtX0mRNH39wnf3kR/fRH65Zn/50cen+47fbxjvXFPwqxNhQwpi9acul3341P6t/dJX9/EfH0V9uVZwOfHnp8eOH+8Y/vhltmRQ74MaacZgPjjh6zvH5K/vo39+iriy/PAz0+8Pz10+XTX7uMti/fXjV5c0IeqO3m9HOj2b68jvj4P+vzU59NDt0/37D/etvxww/j9VZ1De11A6pw7lnRt6gd7MPjzE7/PD90/3XP4eNvqw02T91f13l3SaF2Q2zI7geHomWSNmp3nr2Qgu/3jTdP3V/XfXdY8ud/Wom7R4S16oPADeidiyvyz52M/PQA6y+bDLfMP1wzeXdY6sd8urKc3uqsRFH5fX4UfPhGbMG2yZfPq9hU1R44Gv7pieviAR+vCfIu6xUBFc5f5vzouyPD2SeiDGwFAHUAHJE6bBHIyGAHdtHCZJ1D83G6NJweFAcL8Q7KYJX1JAAAAAElFTkSuQmCC"
    Dim FrzTru As String = "iVBORw0KGgoAAAANSUhEUgAAAA0AAAANCAIAAAD9iXMrAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAShJREFUKFNj/P///8fPPybM2s/MzCQpzmesJ2egLX3h6tOzlx49f/np799/BWmO/LwcDEB1T1986Jq25+Dxm0UN6zLKVzgETwSSQDZQBCgOlAWqAakDgs6pu3tn7F2x4cyRU3d//voDJIFsoAhQHKKA4dv3X0dP38uqXHn/4RsgX0S7vKhhLZAEsoEiQHGgLFANw9lLj9sn7zp3+XFt55bXbz9Xt28GqgCSQDZQBCgOlAWqYahq3+wSNvnR03cS+lW9M/cBFR04dhtIAtlAEaA4UBaohgHoWKDXgBITZoMUXbv13Ct6KpCEiwBlgWpA5pl5duMxDygLMo9Y92H6d+q8g1j8S2z4kRAfHz59X7/9YnP/jjnLjp2/8gSoE0gC2UARoDhQFigCADbobrB3kgxtAAAAAElFTkSuQmCC"
    Dim LokFal As String = "iVBORw0KGgoAAAANSUhEUgAAAA4AAAAOCAIAAACQKrqGAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAahJREFUKFNj/P///9v3H85cXnrjeg4DGCipFGiqZKnIq0K4CPDw6cO5K3x2Hsz4+/vNx29v//8/9vRp1tyVwrcf3ASaggwYjp2bvnFH4O8fd2YsFJowg6G+R/jLt4D//4JWbMpCV7pyixZQaNIChkMnVwEZl2/cnrnE8ObhkvI2tn3HjrRPS26bbDhrRcndR08ZIErTihjgZrROFn1+cX1BLcPUhUIvX5q/fF2xfkd8yxQRqNLMMiG40v45AY+ObYNoXrhKbvd+/rwKxvoOZqjS/BpViNKlG+c3T5IG+gzobrDA7VevzKasWllazwRSCjRg665miNIpCzV37MtdtUV08/Y4sMCOi1eDgabmVTIinAhR2jtTFEh+/Xni/7/7P74aHTjM8OOrKtBUoHHoSrtnSgGN2bSDAYgOHgWp+/3PDGgqFqUd0yX//z8DVL1nJ8P7DwpAxv9/rkBT60tZ0U3tmiEBMfXEAQawOuv//yP3n2BYsC4cQ+l08f//d126EHDxLMPvn8Z7DjDMX8XQP9f3+p376EqBftq6VwLoMgjqmeW9cfcWiI8BeaGS6tXyvkYAAAAASUVORK5CYII="
    Dim LokTru As String = "iVBORw0KGgoAAAANSUhEUgAAAA4AAAAOCAIAAACQKrqGAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAahJREFUKFNj/P//PwMG2HHo4pVbTxiYGH/9+uNsqW2urwxSAlSKBhasPVjdt+rGs6/nH31dd+Z13sSdZ6/cB5mIpg5oXlnXitdf/1tFtev71XQsPrrq+NOU2gVYlNb0rbzz9H1C0+qu2VuA0tqepdvPPrWL7cSiNKt+7tsvv1zTJ0Ns0/atOXnjlWVk25rtJ9AdEJY/Zf/198rulWcu30sonWYV2br92A3D4Mbq3uUoSk9duuua2Ln/GkhpcvWcTfsuTFm2N6Zs9s3Hr9Rd81GUds/e4prUvf7EE/+cKacu3QM64OG7P0evPO1btV3SKgNFaXbjwlXbT0aVzirvW/fv3/8Dl19Wz9id1bXxyLlFIqbpKEoNA2qAJt18+GbzoauxDaui6lYWTNo7fce1y7eXoCvV96m4+vL3zE0XPLKnh1UuqVt4umPdtUX7zzVOm5xa3Y9iqp53xaWn3+duuZDYubls9pFpW0+sPno8p3OpUWjLoTO30ZXuOPN4zpbzBVN3bD2+qX72RqCi4Nwpq7efxBIFBv41QGe5pPSahdfGls5cte0EPOYB9cim1YmL2C0AAAAASUVORK5CYII="
    Dim OffFal As String = "iVBORw0KGgoAAAANSUhEUgAAAAkAAAAOCAIAAABy9qH/AAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAUlJREFUKFNj/P//PwMDw/vXJz++ufD18wNOHjleQR1RSVugIANQ7t2LAyd3GN844fToSviNU967VqqfPtT+//9fhi8fLp/bpf35Vcu/P6f+/3/07+/VL+/mHtxoff74BIYrx1Ne3sv7//8+0AAY+PzhxdSVs3QYzu21/vFxFtAEJLn/v38e373WjuHs/sh3Txr///+AJPf3y4c1a+bqMTx/uPX8fuc/P4/B5f79e3ztTO7uDdlAd/47f6Tk+b3W///fg6V/f363busK/x/f34P88P7N1VN7fP/+PgeWe3bjfOnpwxNB/gbiP7+/zl4z5fDpuYdOzT10clbn9M5nj05D5YBU17QJQPLgvvub1i6PzKmB2A3SBwReSV1Vzavbe3ZX1LSa+FWhyNX0rn769O2mjUcmTu6PzOtHkQNy2icu1LcJCkmuhnsGAN9dKkoMs6R2AAAAAElFTkSuQmCC"
    Dim OffTru As String = "iVBORw0KGgoAAAANSUhEUgAAAAkAAAAOCAIAAABy9qH/AAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAW9JREFUKFNj/P//PwMDw+SV+5+8+vDp8w8xIR5tJckwNxOgIANQrn7O9onrTi46eHPB4VsTtp7N6V/TMG0DSM/U1ft7Vx8/9vDrsYdf1px9MnvfpSm7L2f2rpq74TBD8cT1h26/B6oCgg3nn0/afmn6nvNTd1/2L5rKEF+/5OTjb0CJey8/rj/3rGvjhRl7Liw8fMsivp0ho2vF2vOPtl55vvHik0XH7rWtP9O/9fTMfVe98iczrN53tnL+rpVn7y06fnPirgtNa4/1bj1TPHtHXO1chj9//9XP3TZx19mp+y60bTpet/Jw99bTzll9z99+BPlhw8Hz6ZPWdm0/UbpkX8em46FNC/O6loP8AMTvP38LrJrduPFQwcJdnZuP22X27D97EyoHpALypwLJg/vub1q73NCnAuIlkD4g8Erqqmpe3d6zu6Km1cSvCkWupnf106dvN208MnFyf2ReP4ockNM+caG+TVBIcjVEAggAhO4NVe9BiOsAAAAASUVORK5CYII="
    Dim PltFal As String = "iVBORw0KGgoAAAANSUhEUgAAAA0AAAAOCAIAAAB7HQGFAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAiRJREFUKFNj/P//PwMYnDt//fjJy0+fvRQW4isuiAeLPWNg+MnAAFTAygBUd/bctSnTVy5asvn2nUf///9ds27bjl3b/v8Hsq//83f4z8j4vzGXoaS8D6YCqOVv39Et//+/nzKj5///a7/DXH8zM/5ryvz//zbDk6evcgs6gUoWHvzUt/Xlgqubjj3cf/vuzmfett9Ymf/Upv7/f+P//2cgeydMWdnZM+/cg0+NKx78/Hmv7WDPx0TfD2wsPyoTgVb////k//9PIHVAkFPY8uPHq8WHr+2/eu5usvtLTtbTfnYLl02aPmfK//8fQX4FK/u1bOXa81eOPn17+XlO6EMe9ruJfhu2zD56ctexcxfL6yZA1P1MTitcunbVyrXTLyT63OTnOORpuWLD7GXrV7Z0TQXKbt91NDm9gQGo6OT543//Xt0b6XpJiPN0qOvB4+uevrx68/6dl2/f3nrwfNPWI/HJtQylFcXb9288UxBzSpT7gI/N+49nP3+9s/PggarGiQEh+QWVk/yC8pev3M7Q2lG6Lyf6oATPuVjP95/OTl0wKyWjMDy6YPrC43uP3L1642FyehPIfUsinHdJ8+0LdHr+6sS8VctSs+v2Hr4IDHBIOHz68gtoXlXtZIatMvyrHfTbu0orqotTs0vDo/PDIos3bz974dKDCZOXABV19q87feEJ0L93//+/9///0///PwADCGIMUBqI2npX79x/DSICAJlQaabEKWoFAAAAAElFTkSuQmCC"
    Dim PltTru As String = "iVBORw0KGgoAAAANSUhEUgAAAA0AAAAOCAIAAAB7HQGFAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAaJJREFUKFNdkfsvgmEUx/MP2Pxfxsb4wS82GbOxmrQ30VayFi26uGWE2BSWouRtWmVNKtJSSTfpMrnTawvLcl5PC52dnec55/s5Z8+lplQqUX7Me3bhdJ1ns7d1dbXM/nZU/DXgTr2hqVmNam03GktBqt7AtToLbP4aZQCbqBAgCA9NEJmsiWouk73ro49BddlGCPXP8jPcGPa7TwLbeuu/eZBIpjRCkdKTeKctPBYKH/UqKUTWsKyag7yzZxQ0mAdTd9JuVzrR1StiDinYXAWiKWiZVxrszvBl5vPl9S10kdw/8IikaoPZY3PG6Ji0zDU00UQzezzByvqmhYZNt3XwueNq8ZxxYGgOiD38iNrNpQBktkeLxS+oYrwl2aJ5dcsRTz0Fore5ByKSzO0YHe1UDsnNLB/j1ghCb+6Il3xBt+9isGUg0QfJuK4xlTlAXd5U7p7A+CoQULPFEQ+Gr6ndI+T5UAk8dvXAk+gbWzlmW7DyIvm3TwDYHDl5XzSA9BYGxOZWxq7p1OdPSuRrkI5Naj2+TPldqn4JtQnEm7g1hKRvUDaEVRiCFjYAAAAASUVORK5CYII="
    Dim StaFal As String = "iVBORw0KGgoAAAANSUhEUgAAABAAAAAJCAIAAAC0SDtlAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAJlJREFUKFNtkDEOwyAMRcP9r9QRMnIGChIoqEMUAQMg0V9ctSTkjfZ/Noa11pYJFBljc/1TQe9CrTWlFGPMOc/dk0DR4zheHWstnBDCqP2FUgpFnXOIjoza8uhIKTGGps4opYwxz853w7qupGEJuDhIb9umtRZCnG4YNe89NDwPayEgiomc85tf+mn7vo9ROv1GoAZpNHX8pTfVpWggmB2sCwAAAABJRU5ErkJggg=="
    Dim StaTru As String = "iVBORw0KGgoAAAANSUhEUgAAABAAAAAJCAIAAAC0SDtlAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAOtJREFUKFNj/P//PwMS+PrzD5D3+v13BQleZHEEG6gBAr78+A1Ebz5+v/nk/YkbL45de3H5wQe4LJzBAFf64fOP648/HL/xZu+FJ+uP3QWiBbuvXbj/6fC1p8jaQBo+ff0FRJcefoQoXbjnOlApMkLWxuCfUgdEpe3zgHogpmKinvVXZ265NHHT1QkbL4FsAIK0yi6Itt0XngIRXM/CHdfn77o6fdvlFfvvzF9/JK58GlQDprblh+/N2X1r4Z5b647cWbgJqHSqb0p9cmknigY0bTvPPAIpLZvql9IAVAqRxaIBWRvQnXClEHEAc788kXTLUc4AAAAASUVORK5CYII="
    Dim VpfFal As String = "iVBORw0KGgoAAAANSUhEUgAAAA4AAAAOCAIAAACQKrqGAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAAlwSFlzAAAOwwAADsMBx2+oZAAAAalJREFUKFNj/P///4dXCVc/T332tNdX7/7mS4pActNFeWmZUn3WYB65HQwwwPj+ZTyQfe6xxPEn+f+/b7eRO37kkSUjp6e1aJ2JzGOgFFw145E7X35+aFbieXzng4S80EdBrl/vvrI8esenIvj6/htONomJ1srcEHOZPYLZL77K4mK5ZKL4VpDzOyvDD16WL6Kcb6+9lv7M6PH++TwdFQ+IUiagy4D2ygt9Ymf68f/fr///fv//+4uN8Ss/0+srD9+6SW5HuHXVwUZRlsc68j+4mL//+/eL4e+v/39//v/z6ycj39WXMi8/89TOl0aYCvTHu6+s//7+BKn7A1IHVP3uBz9QHGjqrRUlQARyADBcgP4F+uPnr39gRSD049e/Rx+EgeI7n7nBHcACDD9R1gJFwW/nX6jICbzl+3v/I4Pyo0/CqiIfWP6Ws0lPhytlAoazqcxjYLicfFWx6qLTjU9aq6+4nXpTc/8ls5H4dZ0/DgilkBAGhp8KR1e2yQKgP4CkMns7xDx+9dNwpQzAiEUGquHdaCIQLlCcCaGJEIsRqANZjVpEDy4tAGaj8cPb8DJ6AAAAAElFTkSuQmCC"
    Dim VpfTru As String = "iVBORw0KGgoAAAANSUhEUgAAAA0AAAANCAIAAAD9iXMrAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAgY0hSTQAAeiYAAICEAAD6AAAAgOgAAHUwAADqYAAAOpgAABdwnLpRPAAAAAlwSFlzAAAOwwAADsMBx2+oZAAAAW5JREFUKFNj/P///4t3X7Ydu8HKwvzj159UP9PZm05zsLH8/vPXy0pDQoiHAQyYINT528/YWJhOXXs8b+tZIAlkA0UgUgh1QE3vPn1TlhHWVBA9fe0RkASygSJww4BKGYH2Tlh19Mz1J+JCPL253m8/fhPm5yqevPXluy8mmjIFYdYQ8xgLJmzeevxGQZiNvaHilDXHYj2MFu84lxNidfD8/QmrjiAsnr3p1Jaj14Gmrtx7CUiqhncDyVVgNlAcKLvv7F2gILOyud/ktcfYWVkcjJQmrDzib6e14eBVHxtNoLb6ubsFeDjV5UWBGkDu61l++MyNJ1ryYnVJzuduPTNSk2qat/faw1cmGjIlkbZAq9UiekDhAuH42WpVTN/RPH8vkASy4eKIcLn56I2sKP+xKw/WHbwS52F079k7IBsoAhSH+4MFwrLWV4AwAu21QaHAxCglwo8czgxA98EBxLOYACgO8gdcH9C9KGYgcQDFx8zxuWdJEgAAAABJRU5ErkJggg=="

    ''' <summary>
    ''' Called once from MainForm_Load, before CollectLayerData, and only writes a message to the
    ''' editor.
    ''' </summary>
    Private Sub CollectLayerStates()

        'This is a place holder while I find a way to access this information while the BricsCAD the specifc UI is focused.
        'This function should return a collection of all stateNames or none if unavailable.

        EchoString(ActEdt, "Function Currently Unsupported on BricsCAD !!!", True)

    End Sub

    ''' <summary>
    ''' Finds the grid row whose first column equals the name plus a colon, matching the labels
    ''' written in MainForm_Load, and returns its checkbox column; for example "Off" matches the row
    ''' "Off:". A name with no row gives False, so its column is left out.
    ''' </summary>
    Private Function FieldStatus(ByVal FldNam As String) As Boolean

        For intRow As Int16 = 0 To FldGrd.RowCount - 1
            If FldGrd.Item(0, intRow).Value = FldNam + ":" Then
                FieldStatus = FldGrd.Item(1, intRow).Value
                Exit Function
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Same row lookup as FieldStatus but returns the user-editable title in column 2, or an empty
    ''' string when no row matches.
    ''' </summary>
    Private Function FieldTitle(ByVal FldNam As String) As String
        For intRow As Int16 = 0 To FldGrd.RowCount - 1
            If FldGrd.Item(0, intRow).Value = FldNam + ":" Then
                FieldTitle = FldGrd.Item(2, intRow).Value
                Exit Function
            End If
        Next
        Return ""

    End Function

    Private Sub FldGrd_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FldGrd.CellContentClick
        ' Moving the current cell to column 0 of the clicked row takes focus off the clicked cell,
        ' so the grid validates it at once and CellValidated rebuilds the report right after a
        ' checkbox click.
        FldGrd.CurrentCell = FldGrd.Item(0, FldGrd.CurrentCell.RowIndex)
    End Sub

    Private Sub FldGrd_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FldGrd.CellValidated

        ' Guarded because rows are added to the grid during MainForm_Load, which builds the report
        ' itself once at the end.
        If Not IsInit Then
            CollectLayerData()
            ReportGenerate()
        End If

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Font, size, padding and border go under the shared "AppGenSet" key, while the include
        ' options and per-field settings below go under ObjKey.
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmBrd", HtmBrd.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmFnt", HtmFnt.Text)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmPad", HtmPad.Text)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmSiz", HtmSiz.Text)

        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IncVis", IncVis.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IncXrf", IncXrf.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseTxt", UseTxt.Checked)

        ' Stores each field's visibility as "<name>Val" and its title as "<name>Txt", the names
        ' MainForm_Load reads back.
        For Each Str As String In HdrLst
            GenRegistry.RegPutValue("ZalvaVio", ObjKey, Str + "Val", FieldStatus(Str))
            GenRegistry.RegPutValue("ZalvaVio", ObjKey, Str + "Txt", FieldTitle(Str))
        Next

        ' Deleted only after everything else is saved; File.Delete does not throw if the file is
        ' absent.
        File.Delete(TmpHtm)

    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The theme is applied first so that controls created below already get the dark styling.
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

        For Each iFam As FontFamily In FontFamily.Families
            HtmFnt.Items.Add(iFam.Name)
        Next

        ' These assignments raise HtmBrd.CheckedChanged and the other events handled by
        ' TooBar_Event, which IsInit still suppresses at this point.
        HtmBrd.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmBrd", False)
        HtmFnt.Text = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmFnt", "Arial")
        HtmPad.Text = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmPad", "2")
        ' ReportGenerate uses only the first character of this text as the HTML font size, so "2
        ' (10 pt)" gives size='2'.
        HtmSiz.Text = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmSiz", "2 (10 pt)")

        IncVis.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IncVis", False)
        IncXrf.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IncXrf", False)
        UseTxt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseTxt", False)

        For Each Str As String In HdrLst
            ' Fields default to visible and to their own header name as title when no registry
            ' value exists.
            Dim Flg As Boolean = GenRegistry.RegGetValue("ZalvaVio", ObjKey, Str + "Val", True)
            Dim Txt As String = GenRegistry.RegGetValue("ZalvaVio", ObjKey, Str + "Txt", Str)
            FldGrd.Rows.Add(Str + ":", Flg, Txt)
        Next

        ' A blank entry goes first in each sort list so that a sort level can be left unset.
        Sp1Val.Items.Add("")
        Sp2Val.Items.Add("")
        Sp3Val.Items.Add("")

        Sp1Val.Items.AddRange(HdrLst.ToArray)
        Sp2Val.Items.AddRange(HdrLst.ToArray)
        Sp3Val.Items.AddRange(HdrLst.ToArray)

        ' Matches the default SrtStr of "Name ASC" so the list shows the sort already in effect.
        Sp1Val.Text = "Name"

        CollectLayerStates()
        CollectLayerData()
        ReportGenerate()

        ' Cleared last, so option and grid events only start rebuilding the report once the first
        ' report has been shown.
        IsInit = False

    End Sub

    Private Sub Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Print.Click
        WebWin.ShowPrintDialog()
    End Sub

    ''' <summary>
    ''' Converts any cell value to a string before HTML-encoding, so typed DataRow values can be
    ''' passed directly and characters like &lt; or &amp; in names cannot break the markup.
    ''' </summary>
    Private Function HtmTxt(ByVal Val As Object) As String
        Return System.Net.WebUtility.HtmlEncode(System.Convert.ToString(Val))
    End Function

    Private Sub ReportGenerate()

        'Code to create the results table.
        '*********************************
        'Access Layer Table Database

        Using LayView As DataView = LayDat.DefaultView

            ' Sort column names come from HdrLst through SrtPrc_Click, so they must also be column
            ' names in LayDat.
            LayView.Sort = SrtStr

            ' HtmSiz.Text must have at least one character; only its first character becomes the
            ' size attribute.
            Dim Fon As String = "<font face='" & HtmFnt.Text & "' size='" & HtmSiz.Text.Substring(0, 1) & "'>"
            Dim Foo As String = "</font>"

            ' Reusable HTML fragments: Thd/The wrap header cells, Tdi/Tie wrap an inline image
            ' whose base64 text is appended between them, Tdt opens centered text cells, Tdl opens
            ' left-aligned text cells, and Tde closes both text cell types.
            Dim Thd As String = "<th>" & Fon & "&nbsp;"
            Dim The As String = "&nbsp;" & Foo & "</th>"

            Dim Tdi As String = "<td align='center'>&nbsp;<img border='0' src='data:image/png;base64,"
            ' Begins with the quote that ends the src attribute opened in Tdi.
            Dim Tie As String = "'&nbsp;</td>"

            Dim Tdt As String = "<td align='center'>" & Fon & "&nbsp;"
            Dim Tdl As String = "<td>" & Fon & "&nbsp;"
            Dim Tde As String = "&nbsp;" & Foo & "</td>"

            ' Preallocates a large buffer because the page grows by several fragments per layer
            ' and per visible column.
            Dim Rst As New StringBuilder(100000)

            Rst.Append("<html><body>")
            Rst.Append("<div align='center'>")
            Rst.Append(Fon + "<b>Layer Report</b>" + Foo + "<br>")
            ' The state line only appears when StaLst holds text.
            If IsValid(StaLst.Text) Then Rst.Append(Fon + "<b>" + HtmTxt(StaLst.Text) + "</b>" + Foo + "<br>")
            Rst.Append(Fon + "<b>" + HtmTxt(FullName(ActEdt())) + "</b>" + Foo + "<br>")
            Rst.Append(Fon + Format(Now, "Long Date") + "  " + Format(Now, "Long Time") + Foo + "<br>")
            Rst.Append("<p>")
            ' In VB, CInt(True) is -1, so Math.Abs yields border='1' when checked and border='0'
            ' when not.
            Rst.Append("<table style='border-collapse: collapse' border='" + Math.Abs(CInt(HtmBrd.Checked)).ToString + "' bordercolor='#000000' cellpadding='" + HtmPad.Text + "'>")

            Rst.Append("<tr>")
            ' Header cells use the same FieldStatus checks as the data cells below, which keeps
            ' headers and columns aligned.
            For Each Str As String In HdrLst
                If FieldStatus(Str) Then Rst.Append(Thd + HtmTxt(FieldTitle(Str)) + The)
            Next
            Rst.Append("</tr>")

            For intIdx = 0 To LayView.Count - 1

                Rst.Append("<tr>")

                If FieldStatus("Status") Then
                    If Not UseTxt.Checked Then
                        ' In text mode a dot marks the usual state and a letter marks the
                        ' exception: "U" for a False Status, then O, F and L for Off, Frozen and
                        ' Locked when True.
                        Rst.Append(Tdi & IIf(LayView.Item(intIdx).Item("Status") = True, StaTru, StaFal) & Tie)
                    Else
                        Rst.Append(Tdt & IIf(LayView.Item(intIdx).Item("Status") = True, ".", "U") & Tde)
                    End If
                End If

                If FieldStatus("Name") Then Rst.Append(Tdl & HtmTxt(LayView.Item(intIdx).Item("Name")) & Tde)

                If FieldStatus("Off") Then
                    If Not UseTxt.Checked Then
                        Rst.Append(Tdi & IIf(LayView.Item(intIdx).Item("Off") = True, OffTru, OffFal) & Tie)
                    Else
                        Rst.Append(Tdt & IIf(LayView.Item(intIdx).Item("Off") = True, "O", ".") & Tde)
                    End If
                End If

                If FieldStatus("Frozen") Then
                    If Not UseTxt.Checked Then
                        Rst.Append(Tdi & IIf(LayView.Item(intIdx).Item("Frozen") = True, FrzTru, FrzFal) & Tie)
                    Else
                        Rst.Append(Tdt & IIf(LayView.Item(intIdx).Item("Frozen") = True, "F", ".") & Tde)
                    End If
                End If

                If FieldStatus("Locked") Then
                    If Not UseTxt.Checked Then
                        Rst.Append(Tdi & IIf(LayView.Item(intIdx).Item("Locked") = True, LokTru, LokFal) & Tie)
                    Else
                        Rst.Append(Tdt & IIf(LayView.Item(intIdx).Item("Locked") = True, "L", ".") & Tde)
                    End If
                End If

                If FieldStatus("Color") Then
                    If Not UseTxt.Checked Then
                        ' The color cell shows a Wingdings character tinted with the Rgb2Str
                        ' output for ColorOLE, followed by the color name in the report font.
                        Rst.Append("<td>&nbsp;<font face='Wingdings' color=RGB(" + Rgb2Str(LayView.Item(intIdx).Item("ColorOLE")) + ")>n</font>")
                        Rst.Append(Fon + "&nbsp;" & HtmTxt(LayView.Item(intIdx).Item("ColorName")) & "&nbsp;" & Foo & "</td>")
                    Else
                        Rst.Append(Tdl & HtmTxt(LayView.Item(intIdx).Item("ColorName")) & Tde)
                    End If
                End If

                If FieldStatus("Linetype") Then Rst.Append(Tdl & HtmTxt(LayView.Item(intIdx).Item("Linetype")) & Tde)
                ' Lineweight is formatted by WeightToString rather than passed through HtmTxt.
                If FieldStatus("Lineweight") Then Rst.Append(Tdl + WeightToString(LayView.Item(intIdx).Item("Lineweight"), -1, True) + Tde)
                If FieldStatus("Transparency") Then Rst.Append(Tdl & HtmTxt(LayView.Item(intIdx).Item("Transparency")) & Tde)
                If FieldStatus("PlotStyle") Then Rst.Append(Tdl & HtmTxt(LayView.Item(intIdx).Item("PlotStyle")) & Tde)

                If FieldStatus("Plot") Then
                    If Not UseTxt.Checked Then
                        Rst.Append(Tdi & IIf(LayView.Item(intIdx).Item("Plot") = True, PltTru, PltFal) & Tie)
                    Else
                        ' Plot is the reverse of Off, Frozen and Locked: a True value prints a dot
                        ' and a False value prints "N".
                        Rst.Append(Tdt & IIf(LayView.Item(intIdx).Item("Plot") = True, ".", "N") & Tde)
                    End If
                End If

                If FieldStatus("NewVP") Then
                    If Not UseTxt.Checked Then
                        Rst.Append(Tdi & IIf(LayView.Item(intIdx).Item("NewVP") = True, VpfTru, VpfFal) & Tie)
                    Else
                        ' NewVP prints "F" when True, like Frozen.
                        Rst.Append(Tdt & IIf(LayView.Item(intIdx).Item("NewVP") = True, "F", ".") & Tde)
                    End If
                End If

                If FieldStatus("Description") Then Rst.Append(Tdl & HtmTxt(LayView.Item(intIdx).Item("Description")) & Tde)

                Rst.Append("</tr>")

            Next

            Rst.Append("</table>")
            Rst.Append("</div>")
            Rst.Append("</body></html>")

            ' Append is False, so each rebuild replaces the previous page.
            Using WtrTmp As New StreamWriter(TmpHtm, False, System.Text.Encoding.Default)

                WtrTmp.Write(Rst.ToString)
                WtrTmp.Close()

            End Using

            'Code to Load Report
            '********************

            WebWin.SuspendLayout()
            ' Pumps messages until the browser finishes loading the file, so Print, Copy and the
            ' export buttons act on the new page rather than a partly loaded one.
            WebWin.Navigate(TmpHtm)

            While WebWin.IsBusy
                DoEvents()
            End While

            WebWin.ResumeLayout()

        End Using

    End Sub

    Private Sub StaLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StaLst.SelectedIndexChanged

        'This is a place holder while I find a way to access this information while the BricsCAD specifc UI is focused.
        'This function should select the desired state in the specific Layer Properties Manager.

        EchoString(ActEdt, "Function Currently Unsupported on BricsCAD !!!", True)

    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ' Passes ObjKey as the help topic.
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub SrtPrc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SrtPrc.Click

        ' A local with the same name shadows the field, so an all-blank selection leaves the
        ' current sort untouched; only a non-empty result is copied to Me.SrtStr.
        Dim SrtStr As String = ""

        If IsValid(Sp1Val.Text) Then
            SrtStr += Sp1Val.Text
            SrtStr &= IIf(Sp1Asc.Checked, " ASC", " DESC")
        End If

        If IsValid(Sp2Val.Text) Then
            ' A separator is added only when an earlier level produced text; for example Name
            ' ascending, level 2 blank and Color descending gives "Name ASC, Color DESC".
            SrtStr &= IIf(IsValid(SrtStr), ", ", "")
            SrtStr += Sp2Val.Text
            SrtStr &= IIf(Sp2Asc.Checked, " ASC", " DESC")
        End If

        If IsValid(Sp3Val.Text) Then
            SrtStr &= IIf(IsValid(SrtStr), ", ", "")
            SrtStr += Sp3Val.Text
            SrtStr &= IIf(Sp3Asc.Checked, " ASC", " DESC")
        End If

        ' Data is collected again before the report is rebuilt with the new sort.
        If IsValid(SrtStr) Then
            Me.SrtStr = SrtStr
            CollectLayerData()
            ReportGenerate()
        End If

    End Sub

    Private Sub TbrCpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrCpy.Click
        SendToClipboard(WebWin)
    End Sub

    Private Sub TbrExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrExl.Click
        SendToExcel(WebWin)
    End Sub

    Private Sub TbrSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrSav.Click

        Using FilDlg As New SaveFileDialog

            FilDlg.Filter = "Hypertext Markup File (*.htm)|*.htm"
            FilDlg.Title = "Create File"

            If FilDlg.ShowDialog = DialogResult.OK Then
                ' File.Copy without overwrite throws when the target exists, so any existing file
                ' chosen in the dialog is deleted first; the saved file is a copy of the last
                ' generated report.
                File.Delete(FilDlg.FileName)
                File.Copy(TmpHtm, FilDlg.FileName)
            End If

        End Using

    End Sub

    Private Sub TbrTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrTbl.Click

        ' Disabled and hidden while TooStr takes focus, then enabled and shown again in the same
        ' handler.
        Me.Enabled = False
        Me.Hide()
        TooStr.Focus()

        Me.Enabled = True
        Me.Show()

    End Sub

    Private Sub TbrWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrWrd.Click
        SendToWord(WebWin)
    End Sub

    Private Sub TooBar_Event(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HtmFnt.SelectedIndexChanged,
                                                                                                 HtmPad.SelectedIndexChanged,
                                                                                                 IncVis.Click,
                                                                                                 HtmBrd.CheckedChanged,
                                                                                                 HtmSiz.SelectedIndexChanged,
                                                                                                 UseTxt.Click,
                                                                                                 IncXrf.Click
        ' The same IsInit guard as FldGrd_CellValidated, because MainForm_Load sets HtmBrd, HtmFnt
        ' and the other controls in this list before the first report is built.
        If Not IsInit Then
            CollectLayerData()
            ReportGenerate()
        End If
    End Sub

End Class
