' Restores a saved application into the form, turns the form's inputs into a year-by-year
' illustration stored in table SS, and keeps the premium, sum assured, tax and first-premium
' fields in step as the user edits. LoadDataonProduct assigns controls whose change handlers then
' run, so the order of its assignments decides which values survive. The premium handlers share
' intPremiumFrequency, dServiceTax, dEduCess, ServiceTaxYear1 and ServiceTaxYear2, and
' EBI_Generate later writes ServiceTaxYear1 and ServiceTaxYear2 into every illustration row.
' Generating an illustration runs validation, then EBI_Generate to rebuild SS, then the "SS"
' report that reads it. Edits to the proof, MICR, PIN and checklist controls all pass through
' ChangeInLASection.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class SavingSuraksha
    Inherits Product

    ''' <summary>
    ''' Reads the saved product row for one application and pushes each column into its control or
    ''' property. Every matching row is applied in turn, so if several rows match, the last one read
    ''' wins. If strAppNo is Nothing, an empty string is bound instead.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cnLoadData As New OleDb.OleDbConnection()
        Dim cmdLoadData As New OleDb.OleDbCommand()
        cnLoadData.ConnectionString = ConnectionString
        cnLoadData.Open()
        Dim drLoadData As OleDb.OleDbDataReader = Nothing
        Try
        ' OleDb binds parameters by position to the "?" placeholder, so the name given to
        ' AddWithValue is not used for matching.
        cmdLoadData.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmdLoadData.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdLoadData.Connection = cnLoadData
        drLoadData = cmdLoadData.ExecuteReader()
        ' The save keeps the payment term in CHILDAGEATENTRY; only limited pay has one shorter than
        ' the policy term (regular pay's follows the term). The terms reset the premium, so it comes
        ' last.
        While drLoadData.Read()
            cmbPremiumPaymentMode.SelectedIndex = GetComboText(drLoadData("MODEOFPAYMENT"), cmbPremiumPaymentMode)
            cmbPODECSCity.SelectedIndex = GetComboText(drLoadData("ECSCITY_UI").ToString(), cmbPODECSCity)
            cmbPPO.SelectedIndex = IIf(drLoadData("CHILDAGEATENTRY") = drLoadData("PRODUCTTERM"), 0, 1)
            If cmbPPO.SelectedIndex = 1 Then cmbPPT.SelectedIndex = GetComboText(drLoadData("CHILDAGEATENTRY").ToString(), cmbPPT)
            cmbPolicyTerm.SelectedIndex = GetComboText(drLoadData("PRODUCTTERM").ToString(), cmbPolicyTerm)
            txtModalPremium.Text = drLoadData("BASEPREMIUM")
            txtSumAssured.Text = drLoadData("BASEPLANSUMASSURED")
            cmbSalesChannel.SelectedIndex = GetComboText(drLoadData("SALESCHANNEL").ToString(), cmbSalesChannel)
            AppNo = drLoadData("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(drLoadData("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(drLoadData("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(drLoadData("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = drLoadData("MICR_CODE")
            PinCode = drLoadData("PIN_CODE")
            ' Enable_PAn compares TotalFPD to an empty string and parses it as a number, so this
            ' column's value drives whether the PAN checkboxes become available.
            TotalFPD = drLoadData("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(drLoadData("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each checklist flag is true only when its column holds exactly "Submitted"
            ' (case-sensitive); any other value, including an empty one, gives False.
            IsSignedBI = IIf(drLoadData("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drLoadData("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drLoadData("NOM_AP").ToString = "Submitted", True, False)
            IsPan = IIf(drLoadData("PAN").ToString().Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(drLoadData("PAN").ToString().Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(drLoadData("PAN").ToString().Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
        ' The reader is still Nothing if ExecuteReader threw, which is why it is checked before
        ' Close.
        If drLoadData IsNot Nothing Then drLoadData.Close()
        cmdLoadData.Dispose()
        cnLoadData.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the illustration input from the form, runs the calculation twice, and replaces the
    ''' whole contents of table SS with one row per policy year. Every numeric control text must
    ''' parse, or a FormatException stops the method before or during the table rewrite.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Dim objTrad As New TradInputParameter

        objTrad.Age = Age
        objTrad.SumAssured = Convert.ToDouble(txtSumAssured.Text)
        ' Term and payment term are parsed as Double and then rounded by CInt, so a combo text
        ' such as "10" becomes 10.
        objTrad.Term = CInt(Convert.ToDouble(cmbPolicyTerm.Text))
        objTrad.PremiumPaymentTerm = CInt(Convert.ToDouble(cmbPPT.Text))

        objTrad.ModalPremium = Convert.ToDouble(txtModalPremium.Text)

        objTrad.PremiumPaymentFrequencyDesc = cmbPremiumPaymentMode.Text

        objTrad.salesChannel = cmbSalesChannel.Text
        objTrad.FirstName = FirstName
        objTrad.LastName = LastName
        objTrad.Gender = Gender
        objTrad.AnnualPremium = Convert.ToDouble(txtAnnualizedPremium.Text)
        objTrad.ServiceTaxNotApplicable = NoServiceTax

        objTrad.saMultiple = CInt(Convert.ToDouble(cmbSAMult.Text))

        ' The same frequency mapping as the payment-mode handler: Yearly gives 1, either
        ' half-yearly spelling gives 2, and every other mode, such as Monthly-ECS, gives 12.
        If cmbPremiumPaymentMode.Text = "Yearly" Then
            iPremium_Frequency = 1
        ElseIf cmbPremiumPaymentMode.Text = "Half-Yearly" Or cmbPremiumPaymentMode.Text = "Half Yearly" Then
            iPremium_Frequency = 2
        Else
            iPremium_Frequency = 12
        End If
        objTrad.premiumFrequency = iPremium_Frequency

        Dim objTradOutputScene1() As TraditionalOutputParameters
        Dim objTradOutputScene2() As TraditionalOutputParameters
        Dim i As Integer

        ' SS is emptied before the inserts, so the table only ever holds the rows of the latest
        ' illustration.
        sarrdbsql(0) = "Delete * from SS"

        objDB.ExecuteNonSql(sarrdbsql)

        ReDim objTradOutputScene2(objTrad.Term - 1)
        ReDim objTradOutputScene1(objTrad.Term - 1)

        Dim CalScene1 As New macro

        ' The result of the call with 8 supplies the _Scene1 columns and the result of the call
        ' with 4 supplies the _Scene2 columns. Both arrays are indexed up to Term - 1 below, so
        ' each must hold at least Term elements.
        objTradOutputScene2 = CalScene1.getMacroCalculation_SS(8, objTrad)
        objTradOutputScene1 = CalScene1.getMacroCalculation_SS(4, objTrad)

        ' Writes one row per policy year, numbered i + 1 from 1 to Term. Summary figures always
        ' come from the last element (index Term - 1) and are repeated in every row, while the
        ' per-year figures come from element i. For example, with Term 15 the loop writes rows 1
        ' to 15, each carrying the summary values from element 14.
        For i = 0 To objTrad.Term - 1
            sarrdbsql(0) = ""
            ' The insert has no column list, so the values must stay in the exact column order of
            ' table SS. Free-text values have single quotes doubled so that they do not end the
            ' SQL literal early.
            sarrdbsql(0) = "Insert into SS"
            sarrdbsql(0) += " values('" & objTrad.Age & "','" & objTrad.SumAssured & "','" & objTrad.Term & "','" & objTrad.PremiumPaymentTerm & "','" & objTrad.ModalPremium & "',"
            sarrdbsql(0) += " '" & objTrad.ModalPremium & "','" & Replace(objTrad.PremiumPaymentFrequencyDesc, "'", "''") & "','" & objTradOutputScene1(objTrad.Term - 1).AnnualPremium & "','" & serviceTaxRate & "',"
            sarrdbsql(0) += " '" & Replace(objTrad.salesChannel, "'", "''") & "','" & objTrad.ModalPremium & "','" & objTradOutputScene1(objTrad.Term - 1).GuaranteedMaturityBenefit & "',"
            sarrdbsql(0) += objTradOutputScene1(objTrad.Term - 1).BenefitSummary_GuaranteedAddition_Scene2 & ","

            sarrdbsql(0) += "'" & objTradOutputScene1(objTrad.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 & "',"
            sarrdbsql(0) += " '" & objTradOutputScene1(objTrad.Term - 1).BenefitSummary_TerminalBonus_Scene2 & "',' " & objTradOutputScene1(objTrad.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2 & "',0,0,'" & i + 1 & "','" & objTradOutputScene1(i).AnnualPremium & "',"
            sarrdbsql(0) += " '" & objTradOutputScene1(i).GuaranteeAddition & "','" & objTradOutputScene1(i).GuaranteedSurrenderValue & "','" & objTradOutputScene1(i).EstimatedAccumulatedReversionaryBonus_Scene2 & "','" & objTradOutputScene1(i).EstimatedDeathBenefit_Scene2 & "','" & objTradOutputScene1(i).NonGuaranteedSurrenderValue_Scene2 & "','" & objTradOutputScene1(i).EstimatedLoanAvailable_Scene2
            sarrdbsql(0) += "','" & objTradOutputScene2(i).EstimatedAccumulatedReversionaryBonus_Scene1 & "','" & objTradOutputScene2(i).EstimatedDeathBenefit_Scene1 & "','" & objTradOutputScene2(i).NonGuaranteedSurrenderValue_Scene1 & "','" & objTradOutputScene2(i).EstimatedLoanAvailable_Scene1

            sarrdbsql(0) += "', '" & Replace(objTrad.FirstName, "'", "''") & " " & Replace(objTrad.LastName, "'", "''") & "'," & objTrad.ServiceTaxNotApplicable & ",'" & objTradOutputScene2(objTrad.Term - 1).GuaranteedMaturityBenefit & "','" & objTradOutputScene2(objTrad.Term - 1).BenefitSummary_GuaranteedAddition_Scene1

            ' The service-tax amounts are the ones last computed by the payment-mode or
            ' modal-premium handler, not values recalculated here.
            sarrdbsql(0) += "','" & objTradOutputScene2(objTrad.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 & "','" & objTradOutputScene2(objTrad.Term - 1).BenefitSummary_TerminalBonus_Scene1 & "',' " & objTradOutputScene2(objTrad.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1 & "',' " & ServiceTaxYear1 & "',' " & ServiceTaxYear2 & "')"

            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub

    Public Overrides Sub InsertProdToCombo()

    End Sub


#Region " Generate EBI "
    ''' <summary>
    ''' Clears Combo and validates the inputs. If ShowPopUp returns True, focus goes to the product
    ''' form's pop-up and nothing is generated. Otherwise the SS table is rebuilt and then reported,
    ''' in that order, because CReport("SS") reads the rows that EBI_Generate has just written.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("SS")
                Cursor = Cursors.Default
            End If
        End If
    End Sub
#End Region

#Region " Agent/LA Details "

    ''' <summary>
    ''' Single path for every life-assured control change: clears blnSetData, calls SetLADetails,
    ''' then asks the product form to run UpdateLADataINALLPRODUCT.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared application values into this form and disables each matching control so it
    ''' cannot be edited here. Assigning a proof combo's SelectedIndex raises its
    ''' SelectedIndexChanged event when the index actually changes, which runs ChangeInLASection
    ''' again.
    ''' </summary>
    Sub UpdateLASection()

        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT

        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

#End Region

#Region " Payment details "

    ''' <summary>
    ''' Runs only after both LoadComplete and LoadEXE are set. The result of ValidateInputData is
    ''' ignored, so the upfront total is computed even when validation fails.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Sets the total first premium to the modal premium plus service tax and education cess, each
    ''' rounded to whole units, or to the bare premium when NoServiceTax is set. For example, with
    ''' NoServiceTax and a premium text of "10000", the total is "10000". The premium text goes
    ''' through Convert.ToInt32 here, so it must be a whole number when tax applies. Unlike the
    ''' handlers below, this path never doubles the amount for monthly modes.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        Dim dServiceTaxRate As Double
        Dim dEduCessRate As Double
        Dim dTotalFirstPrem As Double
        Dim dServiceTax As Double
        Dim dEduCess As Double

        dServiceTaxRate = IIf(NoServiceTax, 0, 0.03)
        dEduCessRate = IIf(NoServiceTax, 0, 0.03)

        If NoServiceTax = True Then
            dServiceTax = 0.0
            dEduCess = 0.0
        Else
            dServiceTax = System.Math.Round(GetServiceTax_Trad(Convert.ToInt32(txtModalPremium.Text)), 0)
            dEduCess = System.Math.Round(GetEducationCess_Trad(Convert.ToInt32(txtModalPremium.Text)), 0)

        End If

        dTotalFirstPrem = Convert.ToDouble(txtModalPremium.Text) + dServiceTax + dEduCess

        txtTotalFirstPremium.Text = dTotalFirstPrem.ToString

    End Function

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is empty. Otherwise the PAN, Form 60 and NRI checkboxes are
    ''' enabled only when the first payment mode (index 0) is chosen and the collected amount is at
    ''' least 45000. For example, "50000" with index 0 enables them, while "44999.99" or any other
    ''' mode disables all three and clears their flags. A TotalFPD that is not numeric makes
    ''' Double.Parse throw.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000.0 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False

        End If
    End Sub

#End Region

#Region " Life Cover details "

    Private Sub txtSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSumAssured.TextChanged
    End Sub

    ''' <summary>
    ''' Ignored until LoadComplete is set. Limited pay offers payment terms 5, 7, 10 and 12 and
    ''' starts at 5. Regular pay resets the policy term to 10, locks the payment term to the policy
    ''' term, and resets the modal premium to 12000 divided by the current frequency. For example,
    ''' monthly (12) gives "1000" and half-yearly gives "6000".
    ''' </summary>
    Private Sub cmbPPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPPO.SelectedIndexChanged
        If LoadComplete = True Then

            If cmbPPO.Text.ToUpper = "LIMITED PAY" Then

                cmbPPT.Items.Clear()
                cmbPPT.Items.AddRange(New Object() {"5", "7", "10", "12"})
                cmbPPT.Enabled = True
                cmbPPT.SelectedIndex = 0
                lblInfo.Text = "Contoso Life Savings Suraksha (E12)"
                strProductCode = "E12"
            Else
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
                ' Selecting index 0 also raises cmbPolicyTerm_SelectedIndexChanged, which repeats
                ' the regular-pay reset because cmbPPO already shows the new option.
                cmbPolicyTerm.SelectedIndex = 0
                cmbPPT.Items.Clear()
                cmbPPT.Items.AddRange(New Object() {cmbPolicyTerm.Text})
                cmbPPT.SelectedIndex = 0
                cmbPPT.Enabled = False
                iMinAnnualPremium = 12000
                txtModalPremium.Text = CStr(iMinAnnualPremium / intPremiumFrequency)
                lblInfo.Text = "Contoso Life Savings Suraksha (E11)"
                strProductCode = "E11"
            End If
            ' BaseProdPaymentMode follows the payment option only while blnShowDeleteButton is
            ' False.
            If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPPO.Text
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until both the modal premium and the sum-assured multiple have text. It then
    ''' sets intPremiumFrequency, sets the annualized premium to the modal premium times the
    ''' frequency, and sets the sum assured to the annualized premium times the multiple. For
    ''' example, half-yearly 6000 with multiple 10 gives 12000 annualized and 120000 sum assured.
    ''' The annualized text is read back with Convert.ToInt64, so it must be a whole number.
    ''' </summary>
    Private Sub cmbPremiumPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPremiumPaymentMode.SelectedIndexChanged
        If txtModalPremium.Text = "" Or cmbSAMult.Text = "" Then
        Else
            If cmbPremiumPaymentMode.Text = "Yearly" Then
                intPremiumFrequency = 1
                txtAnnualizedPremium.Text = Convert.ToString(Double.Parse(txtModalPremium.Text))
                txtSumAssured.Text = Convert.ToInt64(txtAnnualizedPremium.Text) * Convert.ToDouble(cmbSAMult.Text)
            ElseIf cmbPremiumPaymentMode.Text = "Half Yearly" Or cmbPremiumPaymentMode.Text = "Half-Yearly" Then
                intPremiumFrequency = 2
                txtAnnualizedPremium.Text = Convert.ToString((Double.Parse(txtModalPremium.Text) * 2))
                txtSumAssured.Text = Convert.ToInt64(txtAnnualizedPremium.Text) * Convert.ToDouble(cmbSAMult.Text)
            Else
                intPremiumFrequency = 12
                txtAnnualizedPremium.Text = Convert.ToString(Double.Parse(txtModalPremium.Text) * 12)
                txtSumAssured.Text = Convert.ToInt64(txtAnnualizedPremium.Text) * Convert.ToDouble(cmbSAMult.Text)
            End If

            ' The ECS city selector is shown only for Monthly-ECS, and it defaults to the first
            ' city when none is chosen.
            If cmbPremiumPaymentMode.Text = "Monthly-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                If cmbPODECSCity.SelectedIndex = -1 Then

                    cmbPODECSCity.SelectedIndex = 0

                End If
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If

            If NoServiceTax = True Then
                dServiceTax = 0.0
                dEduCess = 0.0
                ServiceTaxYear1 = 0.0
                ServiceTaxYear2 = 0.0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))

                ServiceTaxYear1 = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
                ServiceTaxYear2 = GetServiceTax_Trad_Year2(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad_Year2(Convert.ToInt64(txtModalPremium.Text))
            End If


            ' Yearly, half-yearly and credit-card modes collect one installment up front. Every
            ' other mode collects two, so Monthly-ECS at 1000 with no tax gives a first premium of
            ' 2000.
            If cmbPremiumPaymentMode.Text = "Yearly" Or cmbPremiumPaymentMode.Text = "Half Yearly" Or cmbPremiumPaymentMode.Text = "Half-Yearly" _
                Or cmbPremiumPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPremiumPaymentMode.Text.ToUpper.Contains("CC") Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If
            txtTotalFirstPremium.Text = CStr(Math.Round(dTotalFirstPremWOXRT))
        End If
    End Sub

    ''' <summary>
    ''' Acts only for regular pay, where the payment term must equal the policy term. The modal
    ''' premium is also reset to the minimum, which is why a reload must set the premium after the
    ''' term. Unlike the other handlers, this one runs even before LoadComplete is set.
    ''' </summary>
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged


        If cmbPPO.Text.ToUpper = "REGULAR PAY" Then
            iMinAnnualPremium = 12000
            cmbPPT.Items.Clear()
            cmbPPT.Items.AddRange(New Object() {cmbPolicyTerm.Text})
            cmbPPT.SelectedIndex = 0
            cmbPPT.Enabled = False
            txtModalPremium.Text = CStr(iMinAnnualPremium / intPremiumFrequency)
        End If
    End Sub

    ''' <summary>
    ''' While LoadComplete is set, recomputes the annualized premium, the sum assured, the tax
    ''' fields and the first-premium total from the new modal premium. Here the sum assured is the
    ''' modal premium times the multiple, not the annualized premium times the multiple; for
    ''' example, 1000 with multiple 10 gives 10000.
    ''' </summary>
    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        If LoadComplete = True Then

            If String.Equals(txtModalPremium.Text, String.Empty) Then
                ' Writing "0" back re-enters this handler with "0" before the outer call
                ' continues, so an empty box is treated as a zero premium.
                txtModalPremium.Text = 0
            Else
                txtAnnualizedPremium.Text = Convert.ToString(Double.Parse(txtModalPremium.Text) * intPremiumFrequency)
                txtSumAssured.Text = Convert.ToDouble(txtModalPremium.Text) * CDbl(cmbSAMult.Text)
            End If

            If NoServiceTax = True Then
                dServiceTax = 0.0
                dEduCess = 0.0
                ServiceTaxYear1 = 0.0
                ServiceTaxYear2 = 0.0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
                ServiceTaxYear1 = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
                ServiceTaxYear2 = GetServiceTax_Trad_Year2(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad_Year2(Convert.ToInt64(txtModalPremium.Text))
            End If


            If cmbPremiumPaymentMode.Text = "Yearly" Or cmbPremiumPaymentMode.Text = "Half Yearly" Or cmbPremiumPaymentMode.Text = "Half-Yearly" _
                Or cmbPremiumPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPremiumPaymentMode.Text.ToUpper.Contains("CC") Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If
            txtTotalFirstPremium.Text = CStr(Math.Round(dTotalFirstPremWOXRT))


        End If

        ' Runs whether or not the form has finished loading. It sets the minimum annual premium
        ' from the payment term: 5 years gives 30000, 7 gives 18000, and 10 or 12 give 12000. Any
        ' other term leaves the previous value in place.
        If cmbPPT.Text = "5" Then
            minAnnualPremium = 30000
        ElseIf cmbPPT.Text.ToUpper = "7" Then
            minAnnualPremium = 18000
        ElseIf cmbPPT.Text.ToUpper = "10" Then
            minAnnualPremium = 12000
        ElseIf cmbPPT.Text.ToUpper = "12" Then
            minAnnualPremium = 12000
        End If

    End Sub

#End Region

End Class
