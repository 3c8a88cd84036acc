' Loads a saved application's product details into this form and prepares inputs for the
' illustration run. LoadDataonProduct reads rows for one application number and sets combo
' selections, payment-mode-dependent visibility and several properties and flags. EBI_Generate
' fills the product combo, sizes Output from the modal premium text, sets the sum assured, then
' calls generateInput and EBI_Generate_Scenario_WB in that order.
#Region "Imports "

Imports System
Imports System.Data.OleDb
Imports System.Drawing

#End Region

Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim conLMS As New OleDbConnection
        Dim cmdLMS As New OleDbCommand
        Dim readerLMS As OleDbDataReader

        conLMS.ConnectionString = ConnectionString
        conLMS.Open()
        Try
        cmdLMS.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is sent as an empty string; OleDb binds the ? placeholder
        ' by position, so the parameter name is not used for matching.
        cmdLMS.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdLMS.Connection = conLMS
        readerLMS = cmdLMS.ExecuteReader
        ' If several rows match, each one overwrites the previous values, so the last row wins;
        ' with no rows the controls keep their current state.
        While readerLMS.Read
            cmbPaymentMode.SelectedIndex = GetComboText(readerLMS("MODEOFPAYMENT"), cmbPaymentMode)
            ' The ECS city combo and its label are shown only for the "Monthly-ECS" payment mode
            ' and hidden for any other mode.
            If readerLMS("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(readerLMS("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            AppNo = readerLMS("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(readerLMS("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(readerLMS("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(readerLMS("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = readerLMS("MICR_CODE")
            PinCode = readerLMS("PIN_CODE")
            TotalFPD = readerLMS("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(readerLMS("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; a DBNull value
            ' gives an empty string and so False.
            IsSignedBI = IIf(readerLMS("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(readerLMS("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(readerLMS("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        ' The connection is opened before the Try, and this Finally block closes the reader,
        ' command and connection even if reading throws.
        If readerLMS IsNot Nothing Then readerLMS.Close()
        cmdLMS.Dispose()
        conLMS.Close()
        End Try
    End Sub

    Private Const iRowsPerPage_GSIP As Integer = 30

    Sub CalculateComboPremium()
        Dim dBaseCommission As Double

        BaseProdPaymentMode = Me.cmbPaymentMode.Text
        dBaseCommission = 0.03
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)

    End Sub

    ''' <summary>
    ''' Later bands overwrite earlier ones. For example, Age 28 gives 25, Age 38 gives 15, Age 50
    ''' gives 10 and Age 70 gives 7.
    ''' </summary>
    Function calculateSAmultiple() As Double

        Dim dRate As Double

        If Age <= 17 Then
            dRate = 10
        End If
        If (Age >= 18 And Age <= 25) Then
            dRate = 30
        End If
        If (Age >= 26 And Age <= iRowsPerPage_GSIP) Then
            dRate = 25
        End If
        If (Age >= 31 And Age <= 35) Then
            dRate = 15
        End If
        If (Age >= 36 And Age < 40) Then
            dRate = 15
        End If
        If (Age >= 40 And Age <= 45) Then
            dRate = 10
        End If
        If (Age >= 46 And Age <= 50) Then
            dRate = 10
        End If
        If (Age >= 51 And Age <= 55) Then
            dRate = 10
        End If
        If (Age >= 56 And Age <= 60) Then
            dRate = 10
        End If
        If (Age >= 61 And Age <= 63) Then
            dRate = 10
        End If
        If Age >= 64 Then
            dRate = 7
        End If

        Return dRate
    End Function

    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()
        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ' ReDim Output(n) creates n+1 elements, indexed 0 to n.
        ReDim Output(iTerm_WB)
        dSumAssured = CDbl(txtModalPremium.Text)
        generateInput()
        EBI_Generate_Scenario_WB()

    End Sub


End Class
