' Checks a premium against a minimum looked up in an Excel workbook. validatePremium asks
' getMinimumPremium, which loads a sheet through FillPremiumData and takes the first row matching
' channel, area code and frequency. Errors at each step are swallowed, so a failed lookup yields 0
' or Nothing.
Imports System.Data
Imports System.Data.OleDb


Public Class PremiumValidation

    ''' <summary>
    ''' A premium equal to the minimum passes, and a minimum of 0 (no match) passes any non-negative
    ''' premium; an exception reaches the empty Catch and the function returns False.
    ''' </summary>
    Public Function validatePremium(ByVal productCode As String, _
                                         ByVal premium As Double, _
                                         ByVal state As String, _
                                         ByVal city As String, _
                                         ByVal areaCode As String, _
                                         ByVal term As Integer, _
                                         ByVal ppt As Integer, _
                                         ByVal ppFrequency As Integer, _
                                         ByVal salesChannel As String) As Boolean
        Try
            Dim minAnnualPremium As Double = getMinimumPremium(productCode, state, city, areaCode, term, ppt, ppFrequency, salesChannel)
            If (Convert.ToDouble(minAnnualPremium) > Convert.ToDouble(premium)) Then
                MsgBox("Please note , the Minimum Sourcing Premium allowed, basis your territory (Sourcing " & salesChannel & "/" & state & "/" & city & ") is " & minAnnualPremium.ToString(), MsgBoxStyle.Information, Nothing)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception

        End Try
    End Function

    Public Function getMinimumPremium(ByVal productCode As String, _
                                      ByVal state As String, _
                                      ByVal city As String, _
                                      ByVal areaCode As String, _
                                      ByVal term As Integer, _
                                      ByVal ppt As Integer, _
                                      ByVal ppFrequency As Integer, _
                                      ByVal salesChannel As String) As Double

        Dim minPremiumDS As DataSet = Nothing
        Try
            ' Only U98 loads a sheet; for any other code the dataset stays Nothing, the Select
            ' throws, and the default 0 is returned.
            Select Case productCode.ToUpper()
                Case "U98"
                    minPremiumDS = FillPremiumData("GWP")
            End Select

            ' Frequency is compared as text, e.g. 12 becomes '12'; only the first match's
            ' MinAnnualPremium counts.
            Dim filter As String = "Product='U98' AND SalesChannel='" & salesChannel & "' AND AreaCode='" & areaCode & "'AND Frequency='" & ppFrequency & "'"
            Dim rows As DataRow() = minPremiumDS.Tables(0).Select(filter)
            If minPremiumDS.Tables(0).Select(filter).Length > 0 Then
                getMinimumPremium = Convert.ToDouble(rows(0).Item("MinAnnualPremium").ToString())
            Else
                getMinimumPremium = 0.0
            End If


        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads the sheet named strProductCode, with headers in its first row, through the Jet
    ''' provider; an error returns Nothing, and Finally closes the connection either way.
    ''' </summary>
    Public Function FillPremiumData(ByVal strProductCode As String) As DataSet

        Dim oledbCon As OleDbConnection
        Dim oledbCmd As OleDbCommand
        Dim oledbDa As OleDbDataAdapter
        Dim strSql As String

        Dim strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=D:\\SampleSheet_New1.xls;Extended Properties='Excel 8.0;HDR=Yes'"
        oledbCon = New OleDbConnection(strConn)

        Try
            Dim supportMaster As DataSet = New DataSet
            oledbCon.Open()
            strSql = "SELECT * FROM [" & strProductCode & "$]"
            oledbCmd = New OleDbCommand(strSql, oledbCon)
            oledbDa = New OleDbDataAdapter(oledbCmd)
            oledbDa.Fill(supportMaster)
            oledbCon.Close()
            Return supportMaster
        Catch ex As Exception

        Finally
            oledbCon.Close()
        End Try
    End Function

End Class
