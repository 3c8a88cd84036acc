' Loads a saved application's product details from the database into this form's controls and
' fields, and prepares premium, sum-assured multiple and illustration inputs for the product.
' LoadDataonProduct reads rows matching one application number and sets the combo boxes, ECS-city
' visibility, codes and submission flags. CalculateComboPremium and EBI_Generate both replace a
' blank modal premium with 0 and then parse it as an integer. EBI_Generate fills the product
' combo, sizes Output from the parsed value, builds input and then runs the scenario routine, in
' that order.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.OleDb
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product
    Private Const iRowsPerPage_GSIP As Integer = 30

    ''' <summary>
    ''' The connection is opened before the Try, so a failed Open raises without reaching the
    ''' Finally block. If several rows match, each one overwrites the values set by the previous
    ''' one, and the last row read is what remains.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim OleDbCmdLAProductDetails As OleDbCommand
        Dim ConnectionGen As New OleDbConnection
        OleDbCmdLAProductDetails = New OleDbCommand
        ConnectionGen.ConnectionString = ConnectionString
        ConnectionGen.Open()
        Dim OleDbReaderLAProductDetails As OleDbDataReader = Nothing
        Try
        OleDbCmdLAProductDetails.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is sent as an empty string. The OleDb placeholder is
        ' positional, so the parameter name does not bind it.
        OleDbCmdLAProductDetails.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        OleDbCmdLAProductDetails.Connection = ConnectionGen
        OleDbReaderLAProductDetails = OleDbCmdLAProductDetails.ExecuteReader()
        While OleDbReaderLAProductDetails.Read()
            cmbPaymentMode.SelectedIndex = GetComboText(OleDbReaderLAProductDetails("MODEOFPAYMENT"), cmbPaymentMode)
            ' Only the exact text "Monthly-ECS" shows the ECS city controls and selects a city.
            ' Any other mode hides them and leaves the city selection unchanged.
            If OleDbReaderLAProductDetails("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(OleDbReaderLAProductDetails("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            AppNo = OleDbReaderLAProductDetails("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(OleDbReaderLAProductDetails("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(OleDbReaderLAProductDetails("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(OleDbReaderLAProductDetails("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = OleDbReaderLAProductDetails("MICR_CODE")
            PinCode = OleDbReaderLAProductDetails("PIN_CODE")
            TotalFPD = OleDbReaderLAProductDetails("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(OleDbReaderLAProductDetails("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column's text is exactly "Submitted"; any other
            ' value, including an empty one, gives False.
            IsSignedBI = IIf(OleDbReaderLAProductDetails("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(OleDbReaderLAProductDetails("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(OleDbReaderLAProductDetails("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        ' The reader is checked for Nothing because ExecuteReader may have thrown before it was
        ' assigned.
        If OleDbReaderLAProductDetails IsNot Nothing Then OleDbReaderLAProductDetails.Close()
        OleDbCmdLAProductDetails.Dispose()
        ConnectionGen.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared base payment mode from the combo, then stores the modal premium as the
    ''' total. The premium must be whole-number text, for example "12000", or Integer.Parse throws.
    ''' </summary>
    Public Sub CalculateComboPremium()
        Product.BaseProdPaymentMode = cmbPaymentMode.Text
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If
        Dim dPremOther As Double
        dPremOther = 0.03
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)
    End Sub
    ''' <summary>
    ''' Each band is tested separately, and the first band containing the age sets the result: age
    ''' 28 gives 25, and age 64 or over gives 7.
    ''' </summary>
    Public Function calculateSAmultiple() As Double
        If Age <= 17 Then
            calculateSAmultiple = 10
        End If
        If Age >= 18 And Age <= 25 Then
            calculateSAmultiple = 30
        End If
        If Age >= 26 And Age <= 30 Then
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

        Call Me.InsertProdToCombo()
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ' ReDim without Preserve discards Output's old contents and sizes it from 0 to iTerm_WB. A
        ' premium of 0 gives one element.
        ReDim Output(iTerm_WB)
        dSumAssured = txtModalPremium.Text
        generateInput(False)
        Call EBI_Generate_Scenario_WB()

    End Sub
End Class
