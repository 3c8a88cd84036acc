' Loads a saved application's product details into this form and prepares the input for the
' benefit illustration. LoadDataonProduct reads the rows matching an application number, fills the
' form's controls and class fields, and then calls CalcPrem. EBI_Generate turns the chosen payment
' mode into a frequency code and copies form values and premium fields into EbiInput. It then
' sizes the result arrays, empties the SNP table and runs EBI_Generate_Scenario_SnPR. The premium
' fields EBI_Generate uses are class fields it does not compute, so they must be current before it
' is called.
Imports System.Data.OleDb

Partial Public Class SaveNProtect
    Inherits Product
#Region " Windows Form Designer generated code "

#End Region

#Region " Class Variables "
#End Region

    ''' <summary>
    ''' Every row that matches is applied in turn, so the last row's values win. With no rows the
    ''' controls keep their old values, and CalcPrem still runs.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cn As New OleDbConnection
        Dim cmd As New OleDbCommand
        Dim dr As OleDbDataReader = Nothing

        cn.ConnectionString = ConnectionString
        cn.Open()
        Try
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number becomes an empty string so the parameter always has a
        ' value. OleDb binds parameters by position to the ?, so the name is only a label.
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = cn
        dr = cmd.ExecuteReader
        While dr.Read
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(CStr(dr("MODEOFPAYMENT")), cmbPODPaymentMode)
            cmbSalesChannel.SelectedIndex = Common.GetComboText(CStr(dr("SalesChannel")), cmbSalesChannel)
            ' The commence date fills three separate combos, converting the same field each time
            ' for the day, month and year.
            cmbPODPCDay.SelectedIndex = Common.GetComboText(CStr(Convert.ToDateTime(dr("POLICY_COMMENCE_DATE")).Day), cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = Common.GetComboText(CStr(Convert.ToDateTime(dr("POLICY_COMMENCE_DATE")).Month), cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = Common.GetComboText(CStr(Convert.ToDateTime(dr("POLICY_COMMENCE_DATE")).Year), cmbPODPCYear)
            ' The ECS city is loaded and shown only for Monthly-ECS. Every other mode hides both
            ' the label and the combo.
            If dr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = Common.GetComboText(CStr(dr("ECSCITY_UI")), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = CStr(dr("BASEPLANSUMASSURED"))
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(CStr(dr("PRODUCTTERM")), cmbPODTermofIllustration)
            txtFRDRiderSumAssured1.Text = dr("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = dr("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = dr("T_COVERAGETILLAGE")
            ' A rider is ticked only when its sum assured is above zero. For example, an ADBR_SA
            ' of 0 leaves rider 2 unticked.
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider4.Checked = False
            chkFRDRider2.Checked = IIf(dr("ADBR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(dr("ABR_SA") > 0, True, False)
            chkFRDRider4.Checked = IIf(dr("CIR_SA") > 0, True, False)

            txtFRDRiderSumAssured2.Text = dr("ADBR_SA")
            ' All three riders show the base cover's T_COVERAGETERM as their term.
            txtFRDRiderCoverageTerm2.Text = dr("T_COVERAGETERM")
            txtFRDRiderCoverageAge2.Text = dr("T_ADBR_COVERAGE_TILL_AGE")
            txtFRDRiderSumAssured3.Text = dr("ABR_SA")
            txtFRDRiderCoverageTerm3.Text = dr("T_COVERAGETERM")
            txtFRDRiderCoverageAge3.Text = dr("T_ABR_COVERAGE_TILL_AGE")
            txtFRDRiderSumAssured4.Text = dr("CIR_SA")
            txtFRDRiderCoverageTerm4.Text = dr("T_COVERAGETERM")
            txtFRDRiderCoverageAge4.Text = dr("T_CIR_COVERAGE_TILL_AGE")
            AppNo = dr("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(dr("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dr("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dr("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")

            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' These flags are true only on an exact text match. PAN is trimmed and upper-cased
            ' first, so " pan " sets IsPan.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
            IsPan = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(dr("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While

        ' CalcPrem runs once, after every row has been read. It sits inside Try, so the reader and
        ' connection are closed even if it throws.
        CalcPrem()
        Finally
        If dr IsNot Nothing Then dr.Close()
        cmd.Dispose()
        cn.Close()
        End Try

    End Sub


    Public Overrides Sub EBI_Generate()
        ' Parsing the integers and and selecting the frequicency based on the selection.

        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency_SnPR = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency_SnPR = 2
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
            iPremFrequency_SnPR = 3
        Else
            iPremFrequency_SnPR = 4
        End If

        ' Assgining the parsed values parameters objects
        EbiInput.FirstName = FirstName & " " & LastName
        ' Integer.Parse throws on blank or non-numeric text, so the term and sum assured boxes
        ' must hold whole numbers. Rider boxes are parsed even when their rider is unticked.
        EbiInput.Age = CInt(Age)
        EbiInput.Term = Integer.Parse(cmbPODTermofIllustration.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.DeathBenefit = Integer.Parse(txtPODSumAssured.Text)

        EbiInput.ADBRSumAssured = Integer.Parse(txtFRDRiderSumAssured2.Text)
        EbiInput.IBRSumAssured = Integer.Parse(txtFRDRiderSumAssured3.Text)
        EbiInput.CIRSumAssured = Integer.Parse(txtFRDRiderSumAssured4.Text)


        'Assgining the values parmeters objects
        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble

        ' The premiums are taken from class fields as they stand, without being recalculated here.
        dBasePre_SnPR = dSNPPremDouble
        dADBRPre_SnPR = dADBRPremDouble
        dABRPre_SnPR = dABRPremDouble
        dCIRPre_SnPR = dCIRPremDouble

        EbiInput.PremiumAmount = dSNPPremDouble

        dAnnualpre_SnPR = dSNPPremDouble
        bIsLifeTime_SnPR = False
        bADBR_SnPR = chkFRDRider2.Checked
        bCIR_SnPR = chkFRDRider4.Checked

        ' GenderID is 0 only for "MALE", in any letter case, and 1 for anything else.
        If Gender.toupper = "MALE" Then
            EbiInput.GenderID = 0
        Else
            EbiInput.GenderID = 1
        End If
        EbiInput.Gender = Gender

        ' ReDim bounds are inclusive, so a term of 10 gives rows 0 to 10 and columns 0 to 19.
        ReDim dTempEBI_SnPR(iTerm_SnPR, 19)

        ReDim dEBIof10_SnPR(iTerm_SnPR, 19)
        ReDim dIRR10_SnPR(iTerm_SnPR)
        ReDim dIRR6_SnPR(iTerm_SnPR)

        ' The SNP table is emptied so the scenario run starts without rows left over from an
        ' earlier illustration.
        strSQL(0) = "Delete * from SNP"
        objDB.ExecuteNonSql(strSQL)

        EBI_Generate_Scenario_SnPR()
    End Sub


End Class
