' Restores a saved GSIP application into the product form and turns the form back into
' illustration inputs. LoadDataonProduct reads the PQS_LA_PRODUCT_DETAILS row for an application
' number, pushes its columns into combo boxes, text boxes and properties, then calls
' ValidatePremium. EBI_Generate later reads those same controls back, fills the shared _GSIP
' fields and a TradInputParameter, empties the GSIP table and hands off to GenerateEBI_GSIP.
' GetAnnualPremium decides whether a given policy month carries a premium for a frequency.
Imports IAPolicySchedule
Partial Public Class GSIP
    Inherits LAProducts.Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim ocn As New System.Data.OleDb.OleDbConnection
        Dim ocm As New System.Data.OleDb.OleDbCommand
        ocn.ConnectionString = ConnectionString


        ocn.Open()
        Dim _reader As OleDb.OleDbDataReader = Nothing
        Try
        ocm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds ? placeholders by position, so the parameter name is only a label; a Nothing
        ' application number is sent as an empty string rather than a null.
        ocm.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        ocm.Connection = ocn
        _reader = ocm.ExecuteReader

        ' Each matching row overwrites the same controls, so with duplicate rows the last one read
        ' wins; with no rows the controls keep their earlier values and ValidatePremium still
        ' runs.
        While _reader.Read
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(_reader.Item("MODEOFPAYMENT"), cmbPODPaymentMode)
            cmbPODPPT.SelectedIndex = Common.GetComboText(_reader.Item("CHILDAGEATENTRY"), cmbPODPPT)
            cmbSalesChannel.SelectedIndex = Common.GetComboText(_reader.Item("SalesChannel"), cmbSalesChannel)

            ' The ECS city is shown only for Monthly-ECS; other modes hide the combo but leave its
            ' selection as it was.
            If _reader.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = Common.GetComboText(_reader.Item("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False

            End If

            txtPODSumAssured.Text = _reader.Item("BASEPLANSUMASSURED")
            txtPODTerm.Text = _reader.Item("PRODUCTTERM")
            txtPODModalPremium.Text = _reader.Item("BASEPREMIUM")
            txtFRDRiderSumAssured1.Text = _reader.Item("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = _reader.Item("T_COVERAGETERM")
            ' Rider 1's coverage age is derived as entry age plus the coverage term, e.g. Age 30
            ' and T_COVERAGETERM 15 give 45, whereas riders 2 to 4 read their till-age from their
            ' own columns.
            txtFRDRiderCoverageAge1.Text = Age + _reader.Item("T_COVERAGETERM")


            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False

            ' A rider box is ticked only when its sum assured is above zero; zero leaves it
            ' unticked.
            chkFRDRider2.Checked = IIf(_reader.Item("ADBR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(_reader.Item("ABR_SA") > 0, True, False)
            chkFRDRider4.Checked = IIf(_reader.Item("CIR_SA") > 0, True, False)

            txtFRDRiderSumAssured2.Text = _reader.Item("ADBR_SA")
            ' Riders 2 to 4 all reuse the base T_COVERAGETERM rather than a term of their own.
            txtFRDRiderCoverageTerm2.Text = _reader.Item("T_COVERAGETERM")
            txtFRDRiderCoverageAge2.Text = _reader.Item("T_ADBR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured3.Text = _reader.Item("ABR_SA")
            txtFRDRiderCoverageTerm3.Text = _reader.Item("T_COVERAGETERM")
            txtFRDRiderCoverageAge3.Text = _reader.Item("T_ABR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured4.Text = _reader.Item("CIR_SA")
            txtFRDRiderCoverageTerm4.Text = _reader.Item("T_COVERAGETERM")
            txtFRDRiderCoverageAge4.Text = _reader.Item("T_CIR_COVERAGE_TILL_AGE")

            Me.AppNo = _reader.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(_reader.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(_reader.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(_reader.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            Me.MicrCode = _reader.Item("MICR_CODE")
            Me.PinCode = _reader.Item("PIN_CODE")
            Me.TotalFPD = _reader.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(_reader.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" sets these flags; any other value, including a null
            ' read through ToString, gives False.
            Me.IsSignedBI = IIf(_reader.Item("EBI_PROOF").ToString = "Submitted", True, False)
            Me.IsHtWtSubmitted = IIf(_reader.Item("HT_WT").ToString = "Submitted", True, False)
            Me.IsNomPropAppointee = IIf(_reader.Item("NOM_AP").ToString = "Submitted", True, False)
            ' POLICY_COMMENCE_DATE is split into day, month and year combos, so the column must
            ' hold a convertible date or Convert.ToDateTime throws.
            cmbPODPCDay.SelectedIndex = Common.GetComboText(Convert.ToDateTime(_reader.Item("POLICY_COMMENCE_DATE")).Day, cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = Common.GetComboText(Convert.ToDateTime(_reader.Item("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = Common.GetComboText(Convert.ToDateTime(_reader.Item("POLICY_COMMENCE_DATE")).Year, cmbPODPCYear)
            ' The PAN value is trimmed and upper-cased before comparing, so at most one of these
            ' three flags is True and an unrecognised value leaves all three False.
            Me.IsPan = IIf(_reader.Item("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            Me.IsForm60 = IIf(_reader.Item("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            Me.IsPanDeclarationNRI = IIf(_reader.Item("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While

        ' Running inside the Try means the reader and connection are still closed if
        ' ValidatePremium throws.
        ValidatePremium()

        Finally
            If _reader IsNot Nothing Then _reader.Close()
            ocm.Dispose()
            ocn.Close()
        End Try

    End Sub
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        Dim ip As New TradInputParameter

        ' Frequency codes: Yearly is 1, Half-Yearly 2, the four named monthly modes 3, and
        ' anything else, such as Monthly-ECS, falls to 4.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency_GSIP = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency_GSIP = 2
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
            iPremFrequency_GSIP = 3
        Else
            iPremFrequency_GSIP = 4
        End If

        sName_GSIP = FirstName & " " & LastName
        iage_GSIP = Age
        ' Integer.Parse throws on blank or non-integer text, so term, PPT, sum assured and all
        ' three rider sums must hold whole numbers; a decimal sum assured fails here.
        iTerm_GSIP = Integer.Parse(txtPODTerm.Text)
        iPPT_GSIP = Integer.Parse(cmbPODPPT.Text)
        dDeathBenefit_GSIP = Integer.Parse(txtPODSumAssured.Text)
        dADBRSA_GSIP = Integer.Parse(txtFRDRiderSumAssured2.Text)
        dABRSA_GSIP = Integer.Parse(txtFRDRiderSumAssured3.Text)
        dCIRSA_GSIP = Integer.Parse(txtFRDRiderSumAssured4.Text)
        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble
        ' Base premium, premium amount and annual premium all take dSNPPremDouble.
        dBasePre_GSIP = dSNPPremDouble
        dADBRPre_GSIP = dADBRPremDouble
        dABRPre_GSIP = dABRPremDouble
        dCIRPre_GSIP = dCIRPremDouble
        dPremiumAmount_GSIP = dSNPPremDouble
        dAnnualpre_GSIP = dSNPPremDouble
        bIsLifeTime_GSIP = False
        bADBR_GSIP = chkFRDRider2.Checked
        bCIR_GSIP = chkFRDRider4.Checked

        ' Any gender other than MALE, compared case-insensitively, maps to 2.
        If Gender.toupper = "MALE" Then iGender_GSIP = 1 Else iGender_GSIP = 2
        sGender_GSIP = Gender
        ' The GSIP table is emptied first so rows from an earlier illustration are not mixed with
        ' this one.
        strSQL(0) = "Delete * from GSIP"
        objDB.ExecuteNonSql(strSQL)

        With ip
            .Term = iTerm_GSIP
            .Age = Age
            .PremiumPaymentTerm = iPPT_GSIP
            ' The description is upper-cased, the form GetAnnualPremium compares for YEARLY and
            ' HALF-YEARLY.
            .PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
            .ModalPremium = Double.Parse(txtPODModalPremium.Text)
            .DeathBenefit = dDeathBenefit_GSIP
            .FirstName = FirstName
            .LastName = LastName
            .Gender = Gender
            .GenderID = iGender_GSIP
        End With
        GenerateEBI_GSIP(ip)
    End Sub

    ''' <summary>
    ''' Returns the modal premium in months where one falls due within the premium paying term, else
    ''' 0. Yearly pays when intMonth Mod 12 = 1 (months 1, 13, 25), half-yearly when Mod 6 = 1 (1,
    ''' 7, 13), any MONTHLY mode every month; with PPT 10, year 11 returns 0. Only the monthly test
    ''' upper-cases its input.
    ''' </summary>
    Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        If (intYear > intPPT) Then
            Return 0
        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        Else
            Return 0
        End If
    End Function


End Class
