' Reloads a saved application's product details into the form, and prepares the values for
' benefit-illustration scenarios. LoadDataonProduct reads the matching PQS_LA_PRODUCT_DETAILS row
' into the payment, rider, annuity and proof controls and into class fields. EBI_Generate then
' reads those same controls back. It converts the modal premiums to annual figures, lists the
' product through InsertProdToCombo, sizes the scenario arrays and empties the FEL table before
' calling EBI_Generate_Scenario_FEL(0). The controls must therefore be loaded or filled in before
' EBI_Generate runs.
Imports System
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Math

Partial Public Class ForeverLife  ''''''''''''''100707
    Inherits Product

    '    '    Declaration of Form Object Variables


#Region "Code Added on 0210"
    ''' <summary>
    ''' Each row that is read overwrites the controls, so if several rows match, the last one wins.
    ''' If no row matches, the controls keep their current state.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim objDB As New OleDb.OleDbConnection
        Dim objCmd As New OleDb.OleDbCommand

        objDB.ConnectionString = ConnectionString
        objDB.Open()
        Dim objDR As OleDb.OleDbDataReader = Nothing
        Try

        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position to the ? placeholder, so the name given here is not
        ' used. A Nothing application number is sent as an empty string.
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))

        objCmd.Connection = objDB
        objDR = objCmd.ExecuteReader

        While (objDR.Read)

            cmbPODPaymentMode.SelectedIndex = GetComboText(CStr(objDR("MODEOFPAYMENT")), cmbPODPaymentMode)
            ' Only "Monthly-ECS" shows the ECS city controls and selects a city. For any other
            ' mode they are hidden and the city selection is left unchanged.
            If objDR("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(CStr(objDR("ECSCITY_UI")), cmbPODECSCity) ''''20090315
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            cmbPODTermofIllustration.SelectedIndex = GetComboText(objDR("PRODUCTTERM").ToString, cmbPODTermofIllustration)

        txtPODSumAssured.Text = CStr(objDR("BASEPLANSUMASSURED"))

        'Loading Riders Parameters 

        txtFRDRiderSumAssured1.Text = objDR("T_AMOUNTOFCOVER")

        chkFRDRider2.Checked = False
        chkFRDRider3.Checked = False
        chkFRDRider4.Checked = False

        ' A rider box is checked only when its sum assured is above zero. For example, ADBR_SA of
        ' 0 leaves rider 2 unchecked, while its text box still shows 0.
        chkFRDRider2.Checked = CBool(IIf(objDR("ADBR_SA") > 0, True, False))
        chkFRDRider3.Checked = CBool(IIf(objDR("ABR_SA") > 0, True, False))
        chkFRDRider4.Checked = CBool(IIf(objDR("CIR_SA") > 0, True, False))
        txtFRDRiderSumAssured2.Text = CStr(objDR("ADBR_SA"))
        txtFRDRiderSumAssured3.Text = CStr(objDR("ABR_SA"))
        txtFRDRiderSumAssured4.Text = CStr(objDR("CIR_SA"))

        txtFRDRiderCoverageAge1.Text = objDR("T_COVERAGETILLAGE")
        txtFRDRiderCoverageAge2.Text = objDR("T_ADBR_COVERAGE_TILL_AGE")
        txtFRDRiderCoverageAge3.Text = objDR("T_ABR_COVERAGE_TILL_AGE")
        txtFRDRiderCoverageAge4.Text = objDR("T_CIR_COVERAGE_TILL_AGE")

        txtFRDRiderCoverageTerm1.Text = objDR("T_COVERAGETERM")
        txtFRDRiderCoverageTerm2.Text = objDR("ADBR_TERM")
        txtFRDRiderCoverageTerm3.Text = objDR("ABR_TERM")
        txtFRDRiderCoverageTerm4.Text = objDR("CIR_TERM")

        'Loading "Annuity Parameters" 

        optFRDAnnuityLifeWRPP.Checked = False
        ' All five annuity options are cleared first, so that at most one is set by the chain
        ' below. The first flag in this order that equals "True" wins.
        optFRDAnnuityLifeWoRPP.Checked = False
        optFRDAnnuityJointWRPP.Checked = False
        optFRDAnnuityJointWoRPP.Checked = False
        optFRDAnnuityLifeGuarented.Checked = False

        If objDR("LIFEANNUITYROP") = "True" Then
            optFRDAnnuityLifeWRPP.Checked = True
        ElseIf objDR("LIFEANNUITYWROP") = "True" Then
            optFRDAnnuityLifeWoRPP.Checked = True

        ElseIf objDR("LASTSURVIVORROP") = "True" Then
            optFRDAnnuityJointWRPP.Checked = True
            ' The spouse age is loaded only for the two joint options.
            cmbFRDSpouseAge.SelectedIndex = GetComboText(objDR("SPOUSE_AGE"), cmbFRDSpouseAge)

        ElseIf objDR("LASTSURVIVORWROP") = "True" Then
            optFRDAnnuityJointWoRPP.Checked = True
            cmbFRDSpouseAge.SelectedIndex = GetComboText(objDR("SPOUSE_AGE"), cmbFRDSpouseAge)

        ElseIf objDR("LIFEANNUITYGUARANTEEDFOR").ToString.Substring(0, 4) = "True" Then
            optFRDAnnuityLifeGuarented.Checked = True
            cmbFRDAnnuityLifeGuarented.SelectedIndex = GetComboText(objDR("LIFEANNUITYGUARANTEEDFOR").ToString.Substring(5, objDR("LIFEANNUITYGUARANTEEDFOR").ToString.Length - 5), cmbFRDAnnuityLifeGuarented)

        End If

        cmbFRDFrequencyofPension.SelectedIndex = GetComboText(CStr(objDR("FREQUENCYOFPENSION")), cmbFRDFrequencyofPension)

        AppNo = objDR("APPLICATION_FORM_NO")

        cmbLAAddressProof.SelectedIndex = GetComboText(objDR("ADDRESS_PROOF").ToString, cmbLAAddressProof)
        cmbLAIdentityProof.SelectedIndex = GetComboText(objDR("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
        cmbLAIncomeProof.SelectedIndex = GetComboText(objDR("INCOME_PROOF").ToString, cmbLAIncomeProof)
        MicrCode = objDR("MICR_CODE") ''''19/4/2009
        PinCode = objDR("PIN_CODE") ''''19/4/2009
        TotalFPD = objDR("COLLECTEDPRODUCTFPD")
        cmbLAPayModeFPD.SelectedIndex = GetComboText(CStr(objDR("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
        ' Each document flag becomes True only for the exact text "Submitted".
        IsSignedBI = IIf(objDR("EBI_PROOF").ToString = "Submitted", True, False)
        IsHtWtSubmitted = IIf(objDR("HT_WT").ToString = "Submitted", True, False)
        IsNomPropAppointee = IIf(objDR("NOM_AP").ToString = "Submitted", True, False)
        ' The PAN column is trimmed and upper-cased before comparing, so " pan" sets IsPan and
        ' "Form60/61" sets IsForm60. Any other value leaves both False.
        IsPan = IIf(objDR("PAN").ToString().Trim().ToUpper() = "PAN", True, False) ''''02062010
        IsForm60 = IIf(objDR("PAN").ToString().Trim().ToUpper() = "FORM60/61", True, False) ''''02062010
        End While
        Finally
            ' The Finally block releases the reader, the command and the connection even if
            ' reading a column throws.
            If objDR IsNot Nothing Then objDR.Close()
            objCmd.Dispose()
            objDB.Close()
        End Try
    End Sub
#End Region

    'Insert details of product with SA and PRemium Amount to Combo box
    Public Overrides Sub InsertProdToCombo() ''''100707
        ' AgeProofType decides which first-premium total is listed. CInt rounds half to even, so
        ' 1234.5 becomes 1234.
        If AgeProofType(AgeProof) = True Then ''''191107

            InsertIntoCombo(StrProductName, CInt(dTotalFirstPremXRT), cmbPODPaymentMode.Text, CInt(dPremiumAmount)) ''''22092010

        Else

            InsertIntoCombo(StrProductName, CInt(dTotalFirstPremWOXRT), cmbPODPaymentMode.Text, CInt(dPremiumAmount))

        End If

    End Sub



    ''''''''''''190810#################################
    Public Overrides Sub EBI_Generate()

        ' The payment mode is turned into payments per year: Yearly 1, Half-Yearly 2, and any
        ' other text, such as Monthly-ECS, 12.
        If cmbPODPaymentMode.Text = "Yearly" Then

            iPremFrequency_FEL = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then

            iPremFrequency_FEL = 2
        Else
            iPremFrequency_FEL = 12

        End If

        sName_FEL = FirstName & " " & LastName '''11/11/2010

        iage_FEL = Age ''''26102010
        ' Integer.Parse needs whole-number text here, so a sum assured such as "100000.50" makes
        ' it throw.
        iTerm_FEL = Integer.Parse(cmbPODTermofIllustration.Text)
        dDeathBenefit_FEL = Integer.Parse(txtPODSumAssured.Text)

        ' Val gives 0 for empty or non-numeric text, so a blank rider amount becomes 0.
        dADBRSA_FEL = Val(txtFRDRiderSumAssured2.Text)
        dABRSA_FEL = Val(txtFRDRiderSumAssured3.Text)
        dCIRSA_FEL = Val(txtFRDRiderSumAssured4.Text)

        dWOPR_FEL = 0


        dADBRPre_FEL = dADBRPremDouble
        dCIRPre_FEL = dCIRPremDouble
        dABRPre_FEL = dABRPremDouble

        dPremiumAmount_FEL = dPremiumAmount
        ' The annual premium is the modal premium times payments per year; for example, 1000 paid
        ' monthly gives 12000.
        dAnnualpremiumFEL = dPremiumAmount * iPremFrequency_FEL

        dAnnualpre_FEL = dPremiumAmount / ModalAdjustmentFactor

        bIsLifeTime_FEL = False
        bADBR_FEL = chkFRDRider2.Checked
        bCIR_FEL = chkFRDRider4.Checked
        bWOP_FEL = False
        bWithDB_FEL = False
        ' The spouse age is parsed for every annuity option, so the combo must always hold a
        ' number.
        iSpouseAge_FEL = Integer.Parse(cmbFRDSpouseAge.Text)
        If UCase(Gender) = "MALE" Then
            iGender_FEL = 1
        Else : iGender_FEL = 2
        End If
        dBasePre_FEL = dPremiumAmount


        ' This uses the same multiplier, so a half-yearly base premium of 2500 becomes 5000.
        dBasePre_FEL = CalcAnnualPremium_FEL(dBasePre_FEL, iPremFrequency_FEL)

        ' The product is listed here, after the frequency is set, using the unchanged modal
        ' dPremiumAmount.
        InsertProdToCombo()

        dADBRPremDouble_FEL = dADBRPremDouble
        dADBRPremDouble_FEL = CalcAnnualPremium_FEL(dADBRPremDouble_FEL, iPremFrequency_FEL)

        dABRPremDouble_FEL = dABRPremDouble
        dABRPremDouble_FEL = CalcAnnualPremium_FEL(dABRPremDouble_FEL, iPremFrequency_FEL)

        dCIRPremDouble_FEL = dCIRPremDouble
        dCIRPremDouble_FEL = CalcAnnualPremium_FEL(dCIRPremDouble_FEL, iPremFrequency_FEL)


        ' ReDim drops any earlier contents and sizes each table to rows 0 through iTerm_FEL and
        ' columns 0 through 18. A 20-year term therefore gives 21 rows.
        ReDim dTempEBI_FEL(iTerm_FEL, 18)
        ReDim dEBIof10_FEL(iTerm_FEL, 18)
        ReDim dEBIof6_FEL(iTerm_FEL, 18)
        ReDim dIRR10_FEL(iTerm_FEL)
        ReDim dIRR6_FEL(iTerm_FEL)
        iPensionMode_FEL = cmbFRDFrequencyofPension.SelectedIndex

        sPensionMode_FEL = cmbFRDFrequencyofPension.Text
        ' Pension type codes are 0 for life without return, 1 for life with return, 2 for joint
        ' with return, 3 for joint without return, and 4 to 6 for guarantee combo indexes 0 to 2.
        ' If nothing matches, the previous code is kept.
        If optFRDAnnuityJointWoRPP.Checked = True Then
            sPolicyType_FEL = optFRDAnnuityJointWoRPP.Text
            iPensionType_FEL = 3
        ElseIf optFRDAnnuityJointWRPP.Checked = True Then
            sPolicyType_FEL = optFRDAnnuityJointWRPP.Text
            iPensionType_FEL = 2
        ElseIf optFRDAnnuityLifeWoRPP.Checked = True Then
            sPolicyType_FEL = optFRDAnnuityLifeWoRPP.Text
            iPensionType_FEL = 0
        ElseIf optFRDAnnuityLifeWRPP.Checked = True Then
            sPolicyType_FEL = optFRDAnnuityLifeWRPP.Text
            iPensionType_FEL = 1
        ElseIf optFRDAnnuityLifeGuarented.Checked = True Then
            sPolicyType_FEL = "Life Annuity Guaranteed for " & (cmbFRDAnnuityLifeGuarented.Text) & " Years"
            If cmbFRDAnnuityLifeGuarented.SelectedIndex = 0 Then
                iPensionType_FEL = 4
            ElseIf cmbFRDAnnuityLifeGuarented.SelectedIndex = 1 Then
                iPensionType_FEL = 5
            ElseIf cmbFRDAnnuityLifeGuarented.SelectedIndex = 2 Then
                iPensionType_FEL = 6
            End If
        End If

        ' The gender code is 1 only when Gender, upper-cased, equals "MALE".
        If iGender_FEL = 1 Then
            sGender_FEL = "Male"
        Else
            sGender_FEL = "Female"
        End If


        '*******************************************************
        'Compute each affected values for all possible senario
        '*******************************************************

        strSQL(0) = "Delete * from FEL"
        ' The FEL table is emptied before the scenarios are generated, so rows from an earlier run
        ' do not mix with the new ones.
        objDB.ExecuteNonSql(strSQL)
        EBI_Generate_Scenario_FEL(0)

    End Sub

    ''' <summary>
    ''' This maps frequency 1 to ×1, 2 to ×2 and any other value to ×12, matching the frequencies
    ''' set in EBI_Generate.
    ''' </summary>
    Private Function CalcAnnualPremium_FEL(ByVal dAnnualPrem_FEL As Double, ByVal iPremFrequencyFEL As Integer) As Double

        If iPremFrequencyFEL = 1 Then
            CalcAnnualPremium_FEL = dAnnualPrem_FEL * 1
        ElseIf iPremFrequencyFEL = 2 Then
            CalcAnnualPremium_FEL = dAnnualPrem_FEL * 2
        Else
            CalcAnnualPremium_FEL = dAnnualPrem_FEL * 12
        End If

    End Function
    ''''''''''''#################################### 
End Class
