' Loads a saved application's product details from PQS_LA_PRODUCT_DETAILS into this product form's
' combos, fields and proof flags, and derives premium and illustration values from the modal
' premium box. LoadDataonProduct fills the controls from the database, CalculateComboPremium
' copies the payment mode and modal premium into base fields, and calculateSAmultiple maps Age to
' a sum-assured multiple. EBI_Generate refreshes the product combo, sizes Output from the premium
' value, then runs input generation and the scenario.
Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits Product

#Region "Code For Loading Premium"

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cnnPQS As New OleDb.OleDbConnection
        Dim cmdSelect As New OleDb.OleDbCommand
        Dim drSelect As OleDb.OleDbDataReader = Nothing

        cnnPQS.ConnectionString = ConnectionString
        cnnPQS.Open()
        Try
        cmdSelect.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A null application number is sent as an empty string, so the query runs against that
        ' value instead of passing a null parameter.
        cmdSelect.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmdSelect.Connection = cnnPQS
        drSelect = cmdSelect.ExecuteReader()

        ' Each row overwrites the same controls and fields, so if several rows share the
        ' application number, the last one read wins.
        While drSelect.Read
            cmbPaymentMode.SelectedIndex = GetComboText(drSelect("MODEOFPAYMENT").ToString, cmbPaymentMode)

            ' The ECS city combo and its label are shown only for "Monthly-ECS" and hidden for
            ' every other payment mode.
            If drSelect("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(drSelect("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            AppNo = drSelect("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(drSelect("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(drSelect("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(drSelect("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = drSelect("MICR_CODE")
            PinCode = drSelect("PIN_CODE")
            TotalFPD = drSelect("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(drSelect("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each proof flag is True only when the column text is exactly "Submitted"; any other
            ' value, including empty, gives False.
            IsSignedBI = IIf(drSelect("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drSelect("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drSelect("NOM_AP").ToString = "Submitted", True, False)
        End While

        Finally
        ' The connection is opened before Try, so a failed Open skips this cleanup; the reader
        ' stays Nothing if ExecuteReader threw.
        If drSelect IsNot Nothing Then drSelect.Close()
        cmdSelect.Dispose()
        cnnPQS.Close()
        End Try
    End Sub

#End Region

    Public Sub CalculateComboPremium()


        BaseProdPaymentMode = cmbPaymentMode.Text

        ' An empty premium box is set to 0 so Integer.Parse below does not throw on blank text;
        ' text such as "1500.5" would still throw.
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        Dim dServTax As Double

        dServTax = 0.03

        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)

    End Sub
    Public Function calculateSAmultiple() As Double
        Dim SAMultiple As Double
        ' The age bands do not overlap, so exactly one assignment applies to a whole-number Age;
        ' for example, Age 28 falls in 26–30 and returns 25, and Age 64 or more returns 7.
        If Age <= 17 Then
            SAMultiple = 10

        End If
        If Age >= 18 And Age <= 25 Then
            SAMultiple = 30

        End If
        If Age >= 26 And Age <= 30 Then
            SAMultiple = 25

        End If
        If Age >= 31 And Age <= 35 Then
            SAMultiple = 15

        End If
        If Age >= 36 And Age < 40 Then
            SAMultiple = 15

        End If
        If Age >= 40 And Age <= 45 Then
            SAMultiple = 10

        End If
        If Age >= 46 And Age <= 50 Then
            SAMultiple = 10

        End If
        If Age >= 51 And Age <= 55 Then
            SAMultiple = 10

        End If
        If Age >= 56 And Age <= 60 Then
            SAMultiple = 10

        End If
        If Age >= 61 And Age <= 63 Then
            SAMultiple = 10

        End If

        If Age >= 64 Then
            SAMultiple = 7

        End If
        Return SAMultiple
    End Function

    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If


        ' The parsed premium sets the upper index of Output, so 5000 gives 5001 slots, and the
        ' same text is also assigned to dSumAssured.
        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ReDim Output(0 To iTerm_WB)
        dSumAssured = txtModalPremium.Text

        ' Output is sized and dSumAssured is set before generateInput and EBI_Generate_Scenario_WB
        ' are called.
        generateInput()
        EBI_Generate_Scenario_WB()
    End Sub
End Class
