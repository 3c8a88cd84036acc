' Loads a saved application's product details from an OLE DB table into this form's controls and
' properties, then reads those controls back to build the illustration input passed to
' GenerateEBI_GSIP. The combo boxes and text boxes are the shared state between loading and
' generation. EBI_Generate parses several of them as numbers, so they must hold numeric text
' before it runs. GetAnnualPremium gives the premium due in a given policy year and month for a
' frequency description.
Imports System.Data.OleDb
Partial Public Class ForeverIncome
    Inherits Product

#Region "-- EBI Generator Paramters --"
#End Region

#Region "-- Load Data On Product --"

    ''' <summary>
    ''' Every row matching the application number is read in turn, and each row overwrites the same
    ''' controls, so with several matches the last row wins. With no match the controls keep their
    ''' current values.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim oConn As New OleDbConnection()
        Dim oComm As New OleDbCommand()
        Dim oDr As OleDbDataReader = Nothing
        Try
        oConn.ConnectionString = ConnectionString
        oConn.Open()
        oComm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OLE DB binds the ? placeholder by position, and a Nothing application number is sent as
        ' an empty string.
        oComm.Parameters.AddWithValue("?", If(strAppNo, String.Empty))
        oComm.Connection = oConn
        oDr = oComm.ExecuteReader()
        Do While oDr.Read()
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(oDr("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city combo and its label are shown only for the Monthly-ECS mode and hidden
            ' for every other mode.
            If oDr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = Common.GetComboText(oDr("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = oDr("BASEPLANSUMASSURED")
            txtPODTerm.Text = oDr("PRODUCTTERM")

            ' Rider 1 reads its own T_ columns, while riders 2 to 4 all take their term from
            ' T_COVERAGETERM and use separate till-age columns.
            txtFRDRiderSumAssured1.Text = oDr("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = oDr("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = oDr("T_COVERAGETILLAGE")

            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False
            ' A rider is ticked only when its sum assured is greater than zero. For example,
            ' ADBR_SA = 0 leaves rider 2 unticked even though its amount box is still filled.
            chkFRDRider2.Checked = IIf(oDr("ADBR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(oDr("ABR_SA") > 0, True, False)
            chkFRDRider4.Checked = IIf(oDr("CIR_SA") > 0, True, False)

            txtFRDRiderSumAssured2.Text = oDr("ADBR_SA")
            txtFRDRiderCoverageTerm2.Text = oDr("T_COVERAGETERM")
            txtFRDRiderCoverageAge2.Text = oDr("T_ADBR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured3.Text = oDr("ABR_SA")
            txtFRDRiderCoverageTerm3.Text = oDr("T_COVERAGETERM")
            txtFRDRiderCoverageAge3.Text = oDr("T_ABR_COVERAGE_TILL_AGE")

            txtFRDRiderSumAssured4.Text = oDr("CIR_SA")
            txtFRDRiderCoverageTerm4.Text = oDr("T_COVERAGETERM")
            txtFRDRiderCoverageAge4.Text = oDr("T_CIR_COVERAGE_TILL_AGE")

            AppNo = oDr("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(oDr("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(oDr("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(oDr("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            MicrCode = oDr("MICR_CODE")
            PinCode = oDr("PIN_CODE")
            TotalFPD = oDr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(oDr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each document flag is set only when the column text is exactly "Submitted".
            IsSignedBI = IIf(oDr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(oDr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(oDr("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and uppercased before comparing, so " pan " sets IsPan.
            ' Only one of the three PAN flags can be true for a given row.
            IsPan = IIf(oDr("PAN").ToString().Trim().ToUpper() = "PAN", True, False)
            IsForm60 = IIf(oDr("PAN").ToString().Trim().ToUpper() = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(oDr("PAN").ToString().Trim().ToUpper() = "PAN DECLARATION (FOR NRI’S)", True, False)
        Loop
        Finally
        ' The reader, command and connection are released even when opening, reading or a cast
        ' throws. The reader is closed before the connection it uses.
        If oDr IsNot Nothing Then oDr.Close()
        oComm.Dispose()
        oConn.Close()
        End Try
    End Sub

#End Region

#Region "-- Consolidate EBI Generation --"
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()

        Dim objInputParameter As New LAProducts.TradInputParameter

        ' Frequency codes: Yearly is 1 and Half-Yearly is 2. The four listed monthly modes are 3.
        ' Anything else, including Monthly-ECS, is 4.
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
        ' Integer.Parse throws on empty or non-numeric text, so the term, PPT, sum assured and
        ' rider amount boxes must be filled first.
        iTerm_GSIP = Integer.Parse(txtPODTerm.Text)
        iPPT_GSIP = Integer.Parse(cmbPODPPT.Text)
        dDeathBenefit_GSIP = Integer.Parse(txtPODSumAssured.Text)
        dADBRSA_GSIP = Integer.Parse(txtFRDRiderSumAssured2.Text)
        dABRSA_GSIP = Integer.Parse(txtFRDRiderSumAssured3.Text)
        dCIRSA_GSIP = Integer.Parse(txtFRDRiderSumAssured4.Text)

        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble

        ' The base premium, premium amount and annual premium all take the same dSNPPremDouble
        ' value.
        dBasePre_GSIP = dSNPPremDouble
        dADBRPre_GSIP = dADBRPremDouble
        dABRPre_GSIP = dABRPremDouble
        dCIRPre_GSIP = dCIRPremDouble
        dPremiumAmount_GSIP = dSNPPremDouble
        dAnnualpre_GSIP = dSNPPremDouble
        bIsLifeTime_GSIP = False

        bADBR_GSIP = chkFRDRider2.Checked
        bCIR_GSIP = chkFRDRider4.Checked

        ' Gender is compared in uppercase. Any value other than MALE, including an empty string,
        ' gets code 2.
        If Gender.toupper = "MALE" Then
            iGender_GSIP = 1
        Else
            iGender_GSIP = 2
        End If
        sGender_GSIP = Gender

        ' Every row in GSIP is removed before the new illustration is generated.
        strSQL(0) = "Delete * from GSIP"
        objDB.ExecuteNonSql(strSQL)

        objInputParameter.Term = iTerm_GSIP
        objInputParameter.Age = Age
        objInputParameter.PremiumPaymentTerm = iPPT_GSIP
        ' The description is uppercased to match the uppercase frequency strings that
        ' GetAnnualPremium compares against.
        objInputParameter.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        objInputParameter.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        objInputParameter.DeathBenefit = dDeathBenefit_GSIP
        objInputParameter.FirstName = FirstName
        objInputParameter.LastName = LastName
        objInputParameter.Gender = Gender
        objInputParameter.GenderID = iGender_GSIP

        GenerateEBI_GSIP(objInputParameter)

    End Sub

#End Region

#Region " Common Functions "

    ''' <summary>
    ''' Returns 0 once intYear passes intPPT. Otherwise it returns the modal premium only in months
    ''' when a payment falls due. For HALF-YEARLY, month 7 gives 7 Mod 6 = 1 and returns the
    ''' premium, while month 8 returns 0. For YEARLY, months 1 and 13 pay. Monthly pays every month
    ''' and is matched case-insensitively, whereas the yearly and half-yearly strings must already
    ''' be uppercase.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        If intYear > intPPT Then
            GetAnnualPremium = 0
        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            GetAnnualPremium = dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            GetAnnualPremium = dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            GetAnnualPremium = dblModalPremium
        Else
            GetAnnualPremium = 0
        End If
    End Function

#End Region

End Class
