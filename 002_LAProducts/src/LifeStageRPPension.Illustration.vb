' Fills the LifeStageRPPension form from a stored application row, then turns the form's values
' into inputs for benefit illustration generation. LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS
' for one application number and sets combos, text boxes, option buttons and several properties.
' EBI_Generate later reads those same controls back, sets the _LSP and _LFTS fields, clears the
' LSP table and runs EBI_Generate_Scenario_LSP for scenarios 0 and 1. The form controls therefore
' carry the state from loading to generation, and generation expects whole-number text in the
' premium, term and fund boxes. Option Strict Off lets late-bound reader values and IIf results be
' assigned without explicit casts.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class LifeStageRPPension
    Inherits Product

#Region "Property Declaration"

#End Region

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim objconn As OleDbConnection = New OleDbConnection
        Dim objComm As OleDbCommand = New OleDbCommand
        Dim objDr As OleDbDataReader = Nothing

        'Open connection

        objconn.ConnectionString = ConnectionString
        objconn.Open()
        Try
        objComm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is sent as an empty string so the parameter always has a
        ' value; OleDb binds "?" placeholders by position, so the parameter name is only a label.
        objComm.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objComm.Connection = objconn
        objDr = objComm.ExecuteReader

        ' Each matching row overwrites the same controls, so with several rows the last one wins;
        ' with no rows the controls keep whatever they held before.
        While objDr.Read

            Me.cmbPODPaymentMode.SelectedIndex = GetComboText(CStr(objDr.Item("MODEOFPAYMENT")), cmbPODPaymentMode)
            Me.txtPODTotalFirstPremium.Text = CStr(objDr.Item("TOTAL_FIRST_PREMIUM"))
            Me.txtPODAnnualPremium.Text = CStr(objDr.Item("ANNUALPREMIUM"))
            Me.txtFRDGrowth.Text = CStr(objDr.Item("MAXIMISER"))
            Me.txtFRDBalance.Text = CStr(objDr.Item("BALANCER"))
            Me.txtFRDProtecter.Text = CStr(objDr.Item("PROTECTOR"))
            Me.txtFRDPreserver.Text = CStr(objDr.Item("PRESERVER"))
            ' DBNull in these three fund columns becomes 0, so the later Integer.Parse in
            ' EBI_Generate gets a number instead of empty text.
            Me.txtFRDMultiplier.Text = IIf(IsDBNull(objDr.Item("MULTIPLIER")), 0, objDr.Item("MULTIPLIER"))
            Me.txtFRDRICH.Text = IIf(IsDBNull(objDr.Item("RICH")), 0, objDr.Item("RICH"))
            Me.txtFRDFlexiBal.Text = IIf(IsDBNull(objDr.Item("FLEXIBAL")), 0, objDr.Item("FLEXIBAL"))
            Me.txtPODTermOfIllustration.Text = objDr.Item("PRODUCTTERM").ToString()

            txtPODModalPremium.Text = CStr(objDr.Item("MODALPREMIUM"))

            ' Only the "Monthly-ECS" mode shows the ECS city controls and selects a city; any
            ' other mode hides them.
            If objDr.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(CStr(objDr.Item("ECSCITY_UI")), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            Me.cmbPODPortfolioStratergy.SelectedIndex = GetComboText(objDr.Item("LSRP_PORTFOLIO").ToString(), Me.cmbPODPortfolioStratergy)

            Me.cmbPODVestingAge.Text = CStr(objDr.Item("VESTINGAGE"))

            ' The flags are tested in this order and only the first "True" selects an option; the
            ' joint-life options also load the spouse age.
            If objDr.Item("LIFEANNUITYROP") = "True" Then
                Me.optFRDAnnuityLifeWRPP.Checked = True
            ElseIf objDr.Item("LIFEANNUITYWROP") = "True" Then
                Me.optFRDAnnuityLifeWoRPP.Checked = True
            ElseIf objDr.Item("LASTSURVIVORROP") = "True" Then
                Me.optFRDAnnuityJointWRPP.Checked = True
                Me.cmbFRDSpouseAge.SelectedIndex = GetComboText(CStr(objDr.Item("SPOUSE_AGE")), Me.cmbFRDSpouseAge)
            ElseIf objDr.Item("LASTSURVIVORWROP") = "True" Then
                Me.optFRDAnnuityJointWoRPP.Checked = True
                Me.cmbFRDSpouseAge.SelectedIndex = GetComboText(CStr(objDr.Item("SPOUSE_AGE")), Me.cmbFRDSpouseAge)
            ElseIf objDr.Item("LIFEANNUITYGUARANTEEDFOR").ToString().Substring(0, 4) = "True" Then
                Me.optFRDAnnuityLifeGuarented.Checked = True
                Me.cmbFRDAnnuityLifeGuarented.SelectedIndex = GetComboText(objDr.Item("LIFEANNUITYGUARANTEEDFOR").ToString().Substring(5, objDr.Item("LIFEANNUITYGUARANTEEDFOR").ToString().Length - 5), Me.cmbFRDAnnuityLifeGuarented)
            End If

            Me.cmbFRDFrequencyofPension.SelectedIndex = GetComboText(CStr(objDr.Item("FREQUENCYOFPENSION")), Me.cmbFRDFrequencyofPension)

            Me.AppNo = objDr.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(objDr.Item("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objDr.Item("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objDr.Item("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            Me.MicrCode = objDr.Item("MICR_CODE")
            Me.PinCode = objDr.Item("PIN_CODE")
            Me.TotalFPD = objDr.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CStr(objDr.Item("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)

            ' Each flag is True only when the column text is exactly "Submitted".
            Me.IsSignedBI = IIf(objDr.Item("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(objDr.Item("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(objDr.Item("NOM_AP").ToString = "Submitted", True, False)

            ' PREMIUM_TYPE is trimmed and upper-cased before comparison, so " yes " also ticks the
            ' box.
            chkFRDRGF.Checked = IIf(objDr.Item("PREMIUM_TYPE").ToString().Trim().ToUpper() = "YES", True, False)

        End While

        Finally
        ' The Finally releases the reader, command and connection even if mapping a column throws.
        If objDr IsNot Nothing Then objDr.Close()


        objComm.Dispose()
        objconn.Close()
        End Try

    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws on empty or non-integer premium text, so this needs loaded or
        ' validated values.
        InsertIntoCombo(Me.StrProductName, Integer.Parse(Me.txtPODTotalFirstPremium.Text), Me.cmbPODPaymentMode.Text, Integer.Parse(Me.txtPODModalPremium.Text))
    End Sub

    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()
        sName_LSP = FirstName & " " & LastName
        iAge_LSP = Age
        ' The term is parsed to an integer and stored as text; CInt turns it back into the array
        ' bounds below.
        iTerm_LSP = CStr(Integer.Parse(Me.txtPODTermOfIllustration.Text))
        dPremiumAmount_LSP = Integer.Parse(Me.txtPODAnnualPremium.Text)
        ' Fund boxes hold whole percentages; VB "/" returns a Double, so "40" becomes 0.4.
        dMaxPercent_LSP = Integer.Parse(Me.txtFRDGrowth.Text) / 100
        dBalPercent_LSP = Integer.Parse(Me.txtFRDBalance.Text) / 100
        dProPercent_LSP = Integer.Parse(Me.txtFRDProtecter.Text) / 100
        dPrePercent_LSP = Integer.Parse(Me.txtFRDPreserver.Text) / 100
        dMultPercent_LFTS = Integer.Parse(Me.txtFRDMultiplier.Text) / 100
        dRichPercent_LFTS = Integer.Parse(Me.txtFRDRICH.Text) / 100
        dFBalPercent_LFTS = Integer.Parse(Me.txtFRDFlexiBal.Text) / 100
        bIsLifeTime_LSP = False
        ' Any gender text other than MALE, in any letter case, maps to 2.
        If Gender.toupper() = "MALE" Then
            iGender_LSP = 1
        Else
            iGender_LSP = 2
        End If
        lifecyclemode = Me.cmbPODPortfolioStratergy.Text.Trim
        frequencymode = Me.cmbPODPaymentMode.Text.Trim

        ' Growth, multiplier, rich, balancer and flexi-balancer share the 2.25% rate. Example:
        ' Growth 40, Balancer 30, Protector 20, Preserver 10, others 0 gives 0.009 + 0.00675 +
        ' 0.003 + 0.00075 = 0.0195 before tax is added.
        dFixedFMC = (dMaxPercent_LSP + dMultPercent_LFTS + dRichPercent_LFTS) * 0.0225 + (dBalPercent_LSP + dFBalPercent_LFTS) * 0.0225 + dProPercent_LSP * 0.015 + dPrePercent_LSP * 0.0075
        dFixedFMC = IncludingSTandCess(dFixedFMC)

        iRepricingYears_LSP = 0
        ' The frequency index 0 to 3 selects the labels in the first Select Case below; any other
        ' index leaves those labels unchanged.
        iPensionMode_LSP = Me.cmbFRDFrequencyofPension.SelectedIndex

        ' The index order here must match the annuity texts below; for the guaranteed option,
        ' combo index 0 maps to 4 (5 years), 1 maps to 5 (10 years), and any other index maps to 6
        ' (15 years).
        If Me.optFRDAnnuityLifeWoRPP.Checked Then
            iPensionType_LSP = 0
        ElseIf Me.optFRDAnnuityLifeWRPP.Checked Then
            iPensionType_LSP = 1
        ElseIf Me.optFRDAnnuityJointWRPP.Checked Then
            iPensionType_LSP = 2
        ElseIf Me.optFRDAnnuityJointWoRPP.Checked Then
            iPensionType_LSP = 3
        ElseIf Me.optFRDAnnuityLifeGuarented.Checked Then
            If Me.cmbFRDAnnuityLifeGuarented.SelectedIndex = 0 Then
                iPensionType_LSP = 4
            ElseIf Me.cmbFRDAnnuityLifeGuarented.SelectedIndex = 1 Then
                iPensionType_LSP = 5
            Else
                iPensionType_LSP = 6
            End If
        End If

        ' Val reads the leading number of the spouse age text and gives 0 when there is none, e.g.
        ' when no spouse age was chosen.
        iSpouseAge_LSP = Val(Me.cmbFRDSpouseAge.Text)
        If Gender.toupper() = "MALE" Then
            iGender_LSP = 1
        Else
            iGender_LSP = 2
        End If

        Select Case iPensionMode_LSP
            Case 0
                sFreqPen_LSP = "Annual"
                sPensionPer_LSP = "per annum"
            Case 1
                sFreqPen_LSP = "Half Yearly"
                sPensionPer_LSP = "per half annum"
            Case 2
                sFreqPen_LSP = "Quarterly"
                sPensionPer_LSP = "per quarter"
            Case 3
                sFreqPen_LSP = "Monthly"
                sPensionPer_LSP = "per month"
        End Select

        Select Case iPensionType_LSP
            Case 0
                sAnnuOpt1_LSP = "Life Annuity without Return of Purchase Price"
            Case 1
                sAnnuOpt1_LSP = "Life Annuity with Return of Purchase Price"
            Case 2
                sAnnuOpt1_LSP = "Joint Life Last Survivor with Return of Purchase Price"
            Case 3
                sAnnuOpt1_LSP = "Joint Life Last Survivor without Return of Purchase Price"
            Case 4
                sAnnuOpt1_LSP = "Life Annuity Guaranteed for 5 years"
            Case 5
                sAnnuOpt1_LSP = "Life Annuity Guaranteed for 10 years"
            Case 6
                sAnnuOpt1_LSP = "Life Annuity Guaranteed for 15 years"
        End Select
        ' Both arrays get rows 0 to term inclusive, with 26 and 31 columns, and ReDim without
        ' Preserve clears earlier results.
        ReDim dTempEBI_LSP(CInt(iTerm_LSP), 25)
        ReDim dEBIof10_LSP(CInt(iTerm_LSP), 30)
        ' The LSP table is emptied before the two scenarios run in order, 0 then 1.
        strSQL(0) = "Delete * from LSP"
        objDB.ExecuteNonSql(strSQL)
        EBI_Generate_Scenario_LSP(0)
        EBI_Generate_Scenario_LSP(1)
    End Sub

#Region " Controls Declaration "

#End Region

End Class
