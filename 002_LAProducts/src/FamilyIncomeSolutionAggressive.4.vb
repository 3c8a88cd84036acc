Imports System.Data.OleDb
Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

    'Global variables to form EBI input
    'Array of EBI parameters for each type of input


    Private Const iRowsPerPage_GSIP As Integer = 30


    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim nCon As New OleDbConnection
        Dim nCmd As New OleDbCommand
        nCon.ConnectionString = ConnectionString
        nCon.Open()

        nCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        nCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        nCmd.Connection = nCon

        Dim nReader As OleDbDataReader
        nReader = nCmd.ExecuteReader

        ' Each row overwrites the same fields, so the last row wins. With no rows, the controls
        ' and properties keep their current values.
        While nReader.Read

            Me.cmbPaymentMode.SelectedIndex = 0

            ' The ECS city controls are shown only for an exact "Monthly-ECS" match.
            If nReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                Me.cmbPODECSCity.Visible = True
                Me.lblPODECSCity.Visible = True
                Me.cmbPODECSCity.SelectedIndex = GetComboText(nReader("ECSCITY_UI"), Me.cmbPODECSCity)
            Else
                Me.cmbPODECSCity.Visible = False
                Me.lblPODECSCity.Visible = False
            End If

            AppNo = nReader("APPLICATION_FORM_NO")
            ' ToString turns a database null into an empty string before the combo lookup.
            cmbLAAddressProof.SelectedIndex = GetComboText(nReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(nReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(nReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = nReader("MICR_CODE")
            PinCode = nReader("PIN_CODE")
            TotalFPD = nReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(nReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" sets the flag to True.
            IsSignedBI = IIf(nReader("EBI_PROOF") = "Submitted", True, False)
            IsHtWtSubmitted = IIf(nReader("HT_WT") = "Submitted", True, False)
            IsNomPropAppointee = IIf(nReader("NOM_AP") = "Submitted", True, False)
        End While
        nReader.Close()
        nCmd.Dispose()
        nCon.Close()
    End Sub

    'Function to Calculate Premium for Combo Products
    Public Sub CalculateComboPremium()

        'Reset the PaymentMode value stored in the Base Combo Product as the same will be reused for GSIP premium calculation
        Product.BaseProdPaymentMode = Me.cmbPaymentMode.Text

        Dim dXRT As Double = 0.03

        ' Integer.Parse throws on empty, decimal or non-numeric premium text.
        dTotalPremiumWOXRT_GSIP = Integer.Parse(Me.txtModalPremium.Text)

    End Sub

    '----- Function to calculate Sum Assured for a given Age - Aggressive
    Public Function calculateSAmultiple() As Double
        ' The bands do not overlap, so at most one assignment applies. For example, age 28 gives
        ' 25, age 39 gives 15 and age 40 gives 10.
        If Age <= 17 Then
            calculateSAmultiple = 10
        End If
        If Age >= 18 And Age <= 25 Then
            calculateSAmultiple = 30
        End If
        ' iRowsPerPage_GSIP is 30, so this band covers ages 26 to 30 and returns 25.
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
        'Precalculations for EBI Input generation
        iTerm_WB = Integer.Parse(Me.txtModalPremium.Text)

        'Initialize output array
        ReDim Output(iTerm_WB)

        ' The text is converted implicitly to Double, which throws on non-numeric input.
        dSumAssured = Me.txtModalPremium.Text

        'Create a sample scenario for an RP individual
        generateInput()

        'Generate EBI
        EBI_Generate_Scenario_WB()

    End Sub

End Class
