' Loads a saved application's product details from the database into this product's form controls
' and fields. It also derives a sum-assured multiple from the life assured's age and drives
' benefit-illustration generation. EBI_Generate populates the combos and sizes Output before
' calling generateInput and EBI_Generate_Scenario_WB.
Option Explicit On

Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math

Partial Public Class FamilyIncomeSolution2Conservative

    Inherits Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cmd As OleDbCommand
        Dim conn As New OleDbConnection
        cmd = New OleDbCommand
        conn.ConnectionString = ConnectionString
        conn.Open()
        ' The application number is passed as a parameter, and a null number is sent as an empty
        ' string.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = conn
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        ' The Finally block closes the reader, command and connection even if a column read or
        ' conversion throws.
        Try
        ' Every matching row is applied in turn, so if several rows match, the last one's values
        ' remain.
        While reader.Read()
            cmbPaymentMode.SelectedIndex = Common.GetComboText(reader("MODEOFPAYMENT").ToString(), cmbPaymentMode)
            ' The ECS city combo and its label are shown only for the exact mode "Monthly-ECS" and
            ' hidden for any other mode.
            If reader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(CStr(reader("ECSCITY_UI")), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            AppNo = reader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(reader("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(reader("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(reader("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = reader("MICR_CODE")
            PinCode = reader("PIN_CODE")
            TotalFPD = reader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(CStr(reader("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; any other value,
            ' including empty, gives False.
            IsSignedBI = IIf(reader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(reader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(reader("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        reader.Close()
        cmd.Dispose()
        conn.Close()
        End Try
    End Sub

    Sub CalculateComboPremium()
        BaseProdPaymentMode = cmbPaymentMode.Text
        Dim dComboFactor As Double = 0.03
        ' Integer.Parse throws if the modal premium text is empty or not a whole number.
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)


    End Sub
    ''' <summary>
    ''' The checks run in order and a later match overrides an earlier one; for example, Age 22
    ''' gives 30 and Age 64 gives 7. If no range matches, the Double result stays 0.
    ''' </summary>
    Public Function calculateSAmultiple() As Double
        If Age <= 17 Then
            calculateSAmultiple = 10
        End If

        If Age >= 18 And Age <= 25 Then
            calculateSAmultiple = 30
        End If

        ' The upper bound of this range is iRowsPerPage_GSIP rather than a fixed age.
        If Age >= 26 And Age <= iRowsPerPage_GSIP Then
            calculateSAmultiple = 25
        End If

        If Age >= 31 And Age <= 35 Then
            calculateSAmultiple = 15
        End If

        If Age >= 36 And Age < 40 Then
            calculateSAmultiple = 15
        End If

        If Age >= 40 And Age <= 45 Then
            calculateSAmultiple = 10
        End If

        If Age >= 46 And Age <= 50 Then
            calculateSAmultiple = 10
        End If

        If Age >= 51 And Age <= 55 Then
            calculateSAmultiple = 10
        End If

        If Age >= 56 And Age <= 60 Then
            calculateSAmultiple = 10
        End If

        If Age >= 61 And Age <= 63 Then
            calculateSAmultiple = 10
        End If
        If Age >= 64 Then
            calculateSAmultiple = 7
        End If

    End Function


    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ' ReDim Output(n) creates n + 1 elements, indexed 0 through n, where n is the parsed modal
        ' premium.
        ReDim Output(iTerm_WB)
        dSumAssured = CDbl(txtModalPremium.Text)
        ' generateInput runs after Output is sized and dSumAssured is set, and before the scenario
        ' is generated.
        generateInput()
        EBI_Generate_Scenario_WB()


    End Sub


#Region "Designer Code"

#End Region
End Class
