Partial Public Class macro

    ''' <summary>
    ''' Picks the routine by Common.SS_Version; any value other than 1 or 2 leaves the result
    ''' Nothing.
    ''' </summary>
    Public Function getMacroCalculation_SS(ByVal yield As Integer, ByVal ebiInput As TradInputParameter) As TraditionalOutputParameters()
        If (Common.SS_Version = 1) Then 'V_6 version of simplified mutual fund
            getMacroCalculation_SS = getMacroCalculation_SS_1(yield, ebiInput)
        Else
            If (Common.SS_Version = 2) Then ' Multiple Funds version of simplified mutual fund
                getMacroCalculation_SS = getMacroCalculation_SS_2(yield, ebiInput)
            End If
        End If
    End Function


End Class
