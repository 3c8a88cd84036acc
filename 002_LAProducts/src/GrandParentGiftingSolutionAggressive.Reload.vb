' Restores a saved application's product details from PQS_LA_PRODUCT_DETAILS into this form's
' combo boxes and properties, and feeds the premium and illustration routines. LoadDataonProduct
' reads the matching rows and turns stored text into combo indexes through Common.GetComboText.
' calculateSAmultiple maps Age to a sum-assured multiple. EBI_Generate fills the product combo,
' sizes Output from the modal premium text, then runs generateInput before
' EBI_Generate_Scenario_WB.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class GrandParentGiftingSolutionAggressive

    Inherits LAProducts.Product

    Private Const iRowsPerPage_GSIP As Integer = 30

    ''' <summary>
    ''' The application number is passed as a query parameter. Each matching row overwrites what the
    ''' row before it set, so the last row wins. If no row matches, the form keeps its current
    ''' values.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand
        Dim dr As OleDbDataReader
        cn.ConnectionString = ConnectionString
        cn.Open()
        Try

        cm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cm.Parameters.AddWithValue("?", strAppNo)
        cm.Connection = cn

        dr = cm.ExecuteReader
        Do While dr.Read

            cmbPaymentMode.SelectedIndex = LAProducts.Common.GetComboText(dr("MODEOFPAYMENT").ToString, Me.cmbPaymentMode)

            ' The ECS city combo and label are shown only for Monthly-ECS and hidden for any other
            ' payment mode.
            If dr("MODEOFPAYMENT") = "Monthly-ECS" Then

                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = LAProducts.Common.GetComboText(dr("ECSCITY_UI"), Me.cmbPODECSCity)

            Else

                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False

            End If

            Me.AppNo = dr("APPLICATION_FORM_NO")
            Me.cmbLAAddressProof.SelectedIndex = Common.GetComboText(dr("ADDRESS_PROOF").ToString, Me.cmbLAAddressProof)
            Me.cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dr("IDENTITY_PROOF").ToString, Me.cmbLAIdentityProof)
            Me.cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dr("INCOME_PROOF").ToString, Me.cmbLAIncomeProof)
            Me.MicrCode = dr("MICR_CODE")
            Me.PinCode = dr("PIN_CODE")
            Me.TotalFPD = dr("COLLECTEDPRODUCTFPD")
            Me.cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENTFPD"), Me.cmbLAPayModeFPD)
            ' Stored text equal to "Submitted" becomes True, and any other value, including an
            ' empty string, becomes False.
            Me.IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)

        Loop
        Finally
        ' Runs even if a read or conversion throws, so the reader, command and open connection are
        ' still released.
        If dr IsNot Nothing Then dr.Close()
        cm.Dispose()
        cn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Copies the payment mode text and the modal premium into shared fields. Integer.Parse throws
    ''' if the premium text is not a whole number.
    ''' </summary>
    Public Sub CalculateComboPremium()

        BaseProdPaymentMode = cmbPaymentMode.Text
        Dim dComboXRPrem As Double

        dComboXRPrem = 0.03
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)


    End Sub

    ''' <summary>
    ''' The age bands do not overlap, so at most one If block assigns the multiple. For example, Age
    ''' 28 matches only the 26–30 band and returns 25.
    ''' </summary>
    Function calculateSAmultiple() As Double
        Dim sumMultiple As Double

        If Age <= 17 Then
            sumMultiple = 10
        End If
        If (Age >= 18 And Age <= 25) Then
            sumMultiple = 30
        End If
        If (Age >= 26 And Age <= 30) Then
            sumMultiple = 25
        End If
        If (Age >= 31 And Age <= 35) Then
            sumMultiple = 15
        End If
        If (Age >= 36 And Age < 40) Then
            sumMultiple = 15
        End If
        If (Age >= 40 And Age <= 45) Then
            sumMultiple = 10
        End If
        If (Age >= 46 And Age <= 50) Then
            sumMultiple = 10
        End If
        If (Age >= 51 And Age <= 55) Then
            sumMultiple = 10
        End If
        If (Age >= 56 And Age <= 60) Then
            sumMultiple = 10
        End If
        If (Age >= 61 And Age <= 63) Then
            sumMultiple = 10
        End If
        If (Age >= 64) Then
            sumMultiple = 7
        End If
        calculateSAmultiple = sumMultiple

    End Function

    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()
        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ' Gives Output one more element than the parsed value, indexes 0 through iTerm_WB.
        ReDim Output(0 To iTerm_WB)

        dSumAssured = CDbl(txtModalPremium.Text)
        generateInput()
        EBI_Generate_Scenario_WB()
    End Sub

End Class
