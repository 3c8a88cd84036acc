' Loads one saved application's product details from the database into this form, writes the
' applicant and product back to the QPE or PQS tables, and wires the control events that recompute
' terms, premiums, riders and fund splits. LoadDataonProduct fills the controls and the AppNo,
' TotalFPD and PAN-choice properties. InsertApplicantData then reads those same properties and
' controls, with the rules-engine result, when saving. Every statement in the save goes through
' ExecuteParamSql, which binds values to ? marks by position. Handlers that recalculate terms,
' premiums, riders or fund splits first check LoadComplete, so they do nothing while it is False.
Imports System.Data.OleDb


Partial Public Class SmartKidSuper
    Inherits Product

    ''' <summary>
    ''' Reads each row of PQS_LA_PRODUCT_DETAILS whose APPLICATION_NUMBER matches and copies its
    ''' columns into controls and properties, so with several matching rows the last one read
    ''' decides the values. GetComboText turns a stored text into the index that is set on the given
    ''' combo. The connection is opened before the Try, and the Finally releases the reader, command
    ''' and connection in that order.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objconn As New OleDbConnection()
        Dim objcmd As New OleDbCommand()
        objconn.ConnectionString = ConnectionString
        objconn.Open()
        ' Starts as Nothing so the Finally can tell whether ExecuteReader ran before closing the
        ' reader.
        Dim drJade As OleDbDataReader = Nothing
        Try
        ' OleDb binds ? marks by position, so the parameter name below does not match anything;
        ' only its order matters.
        objcmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        objcmd.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        objcmd.Connection = objconn
        drJade = objcmd.ExecuteReader
        While drJade.Read
            ' The payment-mode combo is set from the stored mode, which also decides whether the
            ' ECS city controls are shown.
            cmbPODPaymentMode.SelectedIndex = GetComboText(CStr(drJade("MODEOFPAYMENT")), cmbPODPaymentMode)
            ' This text has to equal the payment-mode text that InsertApplicantData saves. The ECS
            ' city is saved only for this mode, and an empty string is saved for every other mode.
            If drJade("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(CStr(drJade("ECSCITY_UI")), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            ' These columns are written on save through Val, so they come back as numbers and
            ' appear here in their string form.
            txtPODModalPremium.Text = drJade("MODALPREMIUM")
            txtPODAnnualPremium.Text = drJade("ANNUALPREMIUM")
            txtPODSumAssured.Text = drJade("BASEPLANSUMASSURED")
            txtPODTotalFirstpremium.Text = drJade("TOTAL_FIRST_PREMIUM")
            cmbSalesChannel.SelectedIndex = GetComboText(CStr(drJade("SalesChannel")), cmbSalesChannel)
            ' AppNo is the key InsertApplicantData uses for its deletes and its update, so loading
            ' and then saving replaces this same application's rows.
            AppNo = drJade("APPLICATION_FORM_NO")

            'New Addition
            cmbLAAddressProof.SelectedIndex = GetComboText(CStr(drJade.Item("ADDRESS_PROOF").ToString), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(CStr(drJade.Item("IDENTITY_PROOF").ToString), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(CStr(drJade.Item("INCOME_PROOF").ToString), cmbLAIncomeProof)
            ' TotalFPD set here is what Enable_PAn later compares with 45000.
            MicrCode = drJade("MICR_CODE")
            PinCode = drJade("PIN_CODE")
            TotalFPD = drJade("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CStr(drJade.Item("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" gives True; "Not Submitted", which the save writes
            ' for False, and any other value give False.
            IsSignedBI = IIf(drJade.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drJade.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drJade.Item("NOM_AP").ToString = "Submitted", True, False)

            ' The premium option is saved as the list's own text (One Pay or Regular Pay).
            CmbPPo.SelectedIndex = GetComboText(drJade("Premium_Option").ToString, CmbPPo)
            cmbTerm.SelectedIndex = GetComboText(CStr(drJade("PRODUCTTERM")), cmbTerm)
            txtPODAnnualPremium.Text = drJade("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = GetComboText(CStr(drJade("SalesChannel")), cmbSalesChannel)

            txtFRDGrowth.Text = drJade("MAXIMISER")
            txtFRDBalance.Text = drJade("BALANCER")
            txtFRDProtecter.Text = drJade("PROTECTOR")
            txtFRDPreserver.Text = drJade("PRESERVER")
            ' A null column shows as 0. IIf evaluates both branches, which is harmless here
            ' because reading a null column returns DBNull.Value rather than throwing.
            txtFRDMultiplier.Text = IIf(IsDBNull(drJade("MULTIPLIER")), 0, drJade("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(drJade("RICH")), 0, drJade("RICH"))

            txtFRDRiderSA3.Text = drJade("WOPR_SA")
            txtFRDRiderTerm3.Text = drJade("WOPR_TERM")
            AppNo = drJade.Item("APPLICATION_FORM_NO")

            'New Addition
            cmbLAAddressProof.SelectedIndex = GetComboText(CStr(drJade.Item("ADDRESS_PROOF").ToString), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(CStr(drJade.Item("IDENTITY_PROOF").ToString), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(CStr(drJade.Item("INCOME_PROOF").ToString), cmbLAIncomeProof)
            MicrCode = drJade("MICR_CODE")
            PinCode = drJade("PIN_CODE")
            TotalFPD = drJade("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CStr(drJade.Item("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
            IsSignedBI = IIf(drJade.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drJade.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drJade.Item("NOM_AP").ToString = "Submitted", True, False)
            ' If LoadComplete is False at this point, cmbPortfolio_SelectedIndexChanged skips
            ' setFundGrid, so the fund percentages read above stay as stored. If it were True,
            ' setFundGrid would overwrite or zero them.
            cmbPortfolio.SelectedIndex = GetComboText(drJade.Item("LSRP_PORTFOLIO").ToString, cmbPortfolio)

            'End New

            '''Addition for form60/61 24072015
            IsPan = IIf(drJade.Item("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(drJade.Item("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(drJade.Item("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
            '''end Addition for form60/61 24072015

        End While
        Finally
            ' Runs whether or not reading throws, so the connection is not left open after a
            ' failed read.
            If drJade IsNot Nothing Then drJade.Close()
            objcmd.Dispose()
            objconn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the applicant and this product to the QPE (quotation) or PQS (application) tables, with
    ''' the columns LoadDataonProduct reads back, and the rules-engine decisions (dsQPE for QPE,
    ''' strFilePath for PQS).
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' PQS rows are keyed by the real AppNo, and QPE rows use the fixed key "1" with
        ' application number "APP1". For example, a QPE save of product 2 writes form number "1",
        ' sequence 2 and "APP1".
        Dim strFormNo As String = IIf(QPEorPQS = "PQS", AppNo, "1")
        Dim strECSCity As String = IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        ' Only the first product of a PQS save clears the old rows. Saving products 1 to n in
        ' order therefore rebuilds the application, while a save that starts at a later sequence
        ' adds rows beside the old ones.
        If QPEorPQS = "PQS" And ProdSeq = 1 Then
            ExecuteParamSql("Delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO=?", AppNo)
            ExecuteParamSql("Delete from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO=?", AppNo)
            ' BRE rows match when the last AppNo.Length characters of APPLICATION_NO equal AppNo.
            ' For example, AppNo "12345" gives Right(APPLICATION_NO,5) and matches "XY12345". The
            ' length is written into the SQL as a number, and AppNo is passed as a parameter.
            ExecuteParamSql("Delete from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")=?", AppNo)
        End If
        If QPEorPQS = "QPE" Or ProdSeq = 1 Then
            ' The table name is built by joining QPEorPQS to the rest of the name, so the argument
            ' must be exactly "QPE" or "PQS". The customer row is written only for QPE or for
            ' product 1, so a PQS save of a later product relies on the product-1 call having
            ' written it.
            ExecuteParamSql("insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(?,?,?,?,?,?,?,?,?,?,?,?)", _
                            strFormNo, Date.Today, FirstName, LastName, DateOfBirth, Gender, Age, AgeProof, MaritalStatus, IIf(Staff, "Yes", "No"), IIf(NoServiceTax, "Yes", "No"), IIf(Convert.ToBoolean(DistanceMarket), "Yes", "No"))
        End If
        ' The 25 columns and the 25 values below line up by position, so a new column needs its
        ' value at the same place. Val turns text into a Double and gives 0 for empty or
        ' non-numeric text, for example Val("") = 0 and Val("12abc") = 12.
        ExecuteParamSql("insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,PROD_SEQUENCE,APPLICATION_NUMBER,PRODUCT_CODE,PROD_NAME,PRODUCTTERM,MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT,BASEPLANSUMASSURED,LSRP_PORTFOLIO,TOTAL_FIRST_PREMIUM,MAXIMISER,BALANCER,PROTECTOR,PRESERVER,MULTIPLIER,RICH,ECSCITY_UI,PAYMENTTERM,Premium_Option,WOPR_SA,WOPR_TERM,T_CIR_PREMIUM,SalesChannel) values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", _
                        strFormNo, ProdSeq, IIf(QPEorPQS = "PQS", AppNo, "APP1"), strProductCode, StrProductName, Val(cmbTerm.Text), Val(txtPODModalPremium.Text), Val(txtPODAnnualPremium.Text), cmbPODPaymentMode.Text, Val(txtPODSumAssured.Text), cmbPortfolio.Text, Val(txtPODTotalFirstpremium.Text), _
                        Val(txtFRDGrowth.Text), Val(txtFRDBalance.Text), Val(txtFRDProtecter.Text), Val(txtFRDPreserver.Text), Val(txtFRDMultiplier.Text), Val(txtFRDRICH.Text), strECSCity, Val(txtPODPPT.Text), CmbPPo.Text, _
                        Val(txtFRDRiderSA3.Text), Val(txtFRDRiderTerm3.Text), Val(txtFRDRiderTotalPremium.Text), cmbSalesChannel.Text)

        Dim dsDecision As New DataSet
        ' QPE takes the rules-engine result held in dsQPE, while PQS reads it from the XML file at
        ' strFilePath.
        If QPEorPQS = "QPE" Then
            dsDecision = dsQPE
        Else
            dsDecision.ReadXml(strFilePath)
            ' Stays empty when no PAN choice is set. This also happens after Enable_PAn has
            ' cleared all three flags because the first premium is below 45000 or the pay mode is
            ' not the first entry.
            Dim strPAN As String = ""
            If IsPan Then
                strPAN = ChkPan.Text
            ElseIf IsForm60 Then
                strPAN = chkFrm60.Text
            ElseIf IsPanDeclarationNRI Then
                strPAN = ChkNRI.Text
            End If
            ' Both decision tables are indexed by ProdSeq - 1, so product 1 uses row 0 and product
            ' 3 uses row 2.
            Dim drProd As DataRow = dsDecision.Tables("finalProductDecision").Rows(ProdSeq - 1)
            Dim strApplicationNumber As String = dsDecision.Tables("products").Rows(ProdSeq - 1)("applicationNumber")
            ' Fills the columns the insert leaves out on the row just inserted, matched by AppNo
            ' and ProdSeq. This includes APPLICATION_NUMBER, which is replaced by the number from
            ' the decision file, so LoadDataonProduct must later be called with that number. The
            ' three check flags are stored as "Submitted" or "Not Submitted", the two texts
            ' LoadDataonProduct maps back.
            ExecuteParamSql("Update PQS_LA_PRODUCT_DETAILS set state=1,ADDRESS_PROOF=?,IDENTITY_PROOF=?,PIN_CODE=?,MICR_CODE=?,HT_WT=?,INCOME_PROOF=?,EBI_PROOF=?,NOM_AP=?,COLLECTEDPRODUCTFPD=?,MODEOFPAYMENTFPD=?,Pan=?,RuleName=?,Decision=?,Comment=?,Requirement=?,APPLICATION_NUMBER=? where APPLICATION_FORM_NO=? and PROD_SEQUENCE=?", _
                            AddressPhotoProof, IdentityProof, PinCode, MicrCode, IIf(IsHtWtSubmitted, "Submitted", "Not Submitted"), IncomeProof, IIf(IsSignedBI, "Submitted", "Not Submitted"), IIf(IsNomPropAppointee, "Submitted", "Not Submitted"), Val(TotalFPD), PayModeFPD, _
                            strPAN, drProd("ruleName"), drProd("decision"), drProd("comment"), drProd("requirement"), strApplicationNumber, AppNo, ProdSeq)
            ' Runs only in PQS mode and receives the same decision set, sequence and AppNo used in
            ' the update above.
            SaveProductRows.WriteRuleDecisions(ConnectionString, dsDecision, ProdSeq, AppNo)
        End If
        ' Runs in both modes and takes productFPD from the products row of this sequence, which
        ' comes from dsQPE for QPE and from the file for PQS.
        SetSummaryFPD(dsDecision.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        dsDecision.Dispose()
    End Sub

    ''' <summary>
    ''' Runs one statement whose ? marks take the given values in order (an unset text as "").
    ''' </summary>
    Private Sub ExecuteParamSql(ByVal strSql As String, ByVal ParamArray values() As Object)
        ' Each call opens its own connection and runs one statement with no shared transaction, so
        ' statements already run stay applied if a later one in InsertApplicantData throws.
        Using nCon As New OleDbConnection(ConnectionString)
            nCon.Open()
            Using nCmd As New OleDbCommand(strSql, nCon)
                For i As Integer = 0 To values.Length - 1
                    ' The @p names only label the parameters, because OleDb fills the ? marks in
                    ' the order the parameters are added. A DBNull value is not Nothing, so it
                    ' passes through unchanged.
                    nCmd.Parameters.AddWithValue("@p" & i, If(values(i), ""))
                Next
                nCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Every LA-section handler below calls this on each change with no LoadComplete check. Setting
    ''' those combos' SelectedIndex in LoadDataonProduct or UpdateLASection therefore runs it too
    ''' whenever the index actually changes. blnSetData is cleared before SetLADetails runs, and the
    ''' update across all products happens last.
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
    ''' Copies the values held in strApplicationNumber, intAddressOrPhotoProof and the other fields
    ''' into the LA section and disables each control, so on this product the section is shown but
    ''' cannot be edited. Each combo assignment can raise ChangeInLASection before its control is
    ''' disabled.
    ''' </summary>
    Public Sub UpdateLASection()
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
    ''' <summary>
    ''' Copies the selected term into the paying-term box only when the option text is exactly
    ''' "Regular pay", and leaves the box unchanged for any other option.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If LoadComplete Then
            If CmbPPo.Text = "Regular pay" Then
                txtPODPPT.Text = CStr(cmbTerm.SelectedItem)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a new top-up form each time, passes it the annual premium, and fills each of its ten
    ''' year combos with the years 1 to the selected term. For example, a term of 15 gives 15
    ''' entries per combo.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click
        If IsNothing(frmtopup_WB) Then
            frmtopup_WB = New frmTopUpNew
            frmtopup_WB.CloseMe = False
            frmtopup_WB.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
            frmtopup_WB.PensionProduct = False
            For i As Integer = 1 To 10 Step 1
                ' A VB local declared without an initializer inside a loop keeps its value across
                ' passes. So when a combo is empty, the index restored below is the one kept from
                ' the previous pass, and 0 on the first pass.
                Dim m_SelectedIndex As Integer
                If frmtopup_WB.GetRequiredTopUp_YearCombo(i).Items.Count > 0 Then
                    m_SelectedIndex = frmtopup_WB.GetRequiredTopUp_YearCombo(i).SelectedIndex
                End If

                frmtopup_WB.GetRequiredTopUp_YearCombo(i).Items.Clear()
                For intCount As Integer = 1 To Integer.Parse(cmbTerm.Text) Step 1
                    frmtopup_WB.GetRequiredTopUp_YearCombo(i).Items.Add(intCount)
                Next
                frmtopup_WB.GetRequiredTopUp_YearCombo(i).SelectedIndex = m_SelectedIndex
            Next
        End If
        frmtopup_WB.ShowDialog()
        ' Both checks run one after the other, so when SavedSuccessfully and CloseMe are both True
        ' the button ends up gray.
        If CBool(frmtopup_WB.SavedSuccessfully) Then
            btntopup.BackColor = Color.White
        End If
        If CBool(frmtopup_WB.CloseMe) Then
            btntopup.BackColor = Color.Gray
        End If
        ' The form is released after every call, so each click builds and fills a new top-up
        ' form.
        frmtopup_WB.Dispose()
        frmtopup_WB = Nothing
    End Sub
    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        If LoadComplete Then
            setFundGrid()
        End If
    End Sub
    ''' <summary>
    ''' A portfolio whose text contains "LIFECYCLE", in any case, hides the manual fund boxes and
    ''' sets the Growth and Protector split from Age. Any other portfolio shows the boxes and zeroes
    ''' every fund. The percentages in the boxes and the EbiInput fractions carry the same split,
    ''' for example 65 and 35 against 0.65 and 0.35.
    ''' </summary>
    Private Sub setFundGrid()
        If cmbPortfolio.Text.ToUpper.Contains("LIFECYCLE") Then
            lblFundAllocation.Visible = False
            lblFRDGrowth.Visible = False
            lblFRDMultiplier.Visible = False
            lblFRDRICH.Visible = False
            lblFRDPreserver.Visible = False
            lblFRDProtecter.Visible = False
            Label14.Visible = False
            lblFRDBalanced.Visible = False
            txtFRDBalance.Visible = False
            lblMaximizeindiaFnd.Visible = False
            txtFRDGrowth.Visible = False
            txtFRDMultiplier.Visible = False
            txtFRDPreserver.Visible = False
            txtFRDProtecter.Visible = False
            txtFRDRICH.Visible = False
            txtMaximiserV.Visible = False
            txtMaximizeIndiaFund.Visible = False

            ' The bands are under 26, 26 to 35, 36 to 45, 46 to 55, 56 to 65, and 66 and over, so
            ' every age falls into exactly one band. For example, Age 40 falls in 36 to 45 and
            ' gets 65% Growth and 35% Protector.
            If Age < 26 Then
                txtFRDGrowth.Text = 80
                txtFRDProtecter.Text = 20

                EbiInput.MultiCapGrowthPCT = 0.8
                EbiInput.IncomePCT = 0.2

            ElseIf Age >= 26 And Age < 36 Then

                txtFRDGrowth.Text = 75
                txtFRDProtecter.Text = 25

                EbiInput.MultiCapGrowthPCT = 0.75
                EbiInput.IncomePCT = 0.25

            ElseIf Age >= 36 And Age < 46 Then

                txtFRDGrowth.Text = 65
                txtFRDProtecter.Text = 35

                EbiInput.MultiCapGrowthPCT = 0.65
                EbiInput.IncomePCT = 0.35

            ElseIf Age >= 46 And Age < 56 Then

                txtFRDGrowth.Text = 55
                txtFRDProtecter.Text = 45

                EbiInput.MultiCapGrowthPCT = 0.55

                EbiInput.IncomePCT = 0.45

            ElseIf Age >= 56 And Age < 66 Then

                txtFRDGrowth.Text = 45
                txtFRDProtecter.Text = 55

                EbiInput.MultiCapGrowthPCT = 0.45

                EbiInput.IncomePCT = 0.55


            ElseIf Age >= 66 Then

                txtFRDGrowth.Text = 35
                txtFRDProtecter.Text = 65

                EbiInput.MultiCapGrowthPCT = 0.35
                EbiInput.IncomePCT = 0.65

            End If
            ' The other funds are zeroed so the six boxes add up to 100, since Growth plus
            ' Protector is 100 in every band.
            txtFRDBalance.Text = 0
            txtFRDMultiplier.Text = 0
            txtFRDPreserver.Text = 0
            txtFRDRICH.Text = 0
            txtMaximiserV.Text = 0
            txtMaximizeIndiaFund.Text = 0

        Else
            ' The boxes are zeroed on entry, so a lifecycle split made earlier does not stay once
            ' a manual portfolio is chosen.
            lblFundAllocation.Visible = True
            lblFRDGrowth.Visible = True
            lblFRDMultiplier.Visible = True
            lblFRDRICH.Visible = True
            lblFRDPreserver.Visible = True
            lblFRDProtecter.Visible = True
            Label14.Visible = True
            lblFRDBalanced.Visible = True
            lblMaximizeindiaFnd.Visible = True
            txtFRDBalance.Visible = True
            txtFRDGrowth.Visible = True
            txtFRDMultiplier.Visible = True
            txtFRDPreserver.Visible = True
            txtFRDProtecter.Visible = True
            txtFRDRICH.Visible = True
            txtMaximiserV.Visible = True
            txtMaximizeIndiaFund.Visible = True

            txtFRDBalance.Text = 0
            txtFRDGrowth.Text = 0
            txtFRDMultiplier.Text = 0
            txtFRDPreserver.Text = 0
            txtFRDProtecter.Text = 0
            txtFRDRICH.Text = 0
            txtMaximiserV.Text = 0
            txtMaximizeIndiaFund.Text = 0

        End If

    End Sub
    ''' <summary>
    ''' The minimum is checked only when the maximum is not exceeded.
    ''' When LoadComplete is False the function returns False.
    ''' </summary>
    Function SumAssuredSustability() As Boolean
        ' calculateSAmultiple and setBoundaryValues run before the comparison so the limits match
        ' the current inputs, and an empty box becomes 0 first so CDbl has a number to read. A
        ' value above intMaxSumAssured is replaced with intMaxSA, and a value below
        ' intMinSumAssured is replaced with intMinSumAssured.
        If LoadComplete Then
            If txtPODSumAssured.Text = "" Then
                txtPODSumAssured.Text = 0
            End If
            calculateSAmultiple()

            setBoundaryValues()
            If CDbl(txtPODSumAssured.Text) > intMaxSumAssured Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be greater than " & intMaxSumAssured.ToString, StrProductName)
                txtPODSumAssured.Text = intMaxSA
            ElseIf CDbl(txtPODSumAssured.Text) < intMinSumAssured Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be less then " & intMinSumAssured.ToString, StrProductName)
                txtPODSumAssured.Text = intMinSumAssured
            Else
                SumAssuredSustability = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Riders are rebuilt only when the sum assured passes the check. When it fails, the box has
    ''' already been reset but the riders are not rebuilt.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If LoadComplete Then
            If SumAssuredSustability() Then
                populateRider()
            End If
        End If
    End Sub
    ''' <summary>
    ''' One handler serves five fund boxes. The key code goes to onlynumber, and a True result sets
    ''' Handled, which stops the key from reaching the box.
    ''' </summary>
    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDGrowth.KeyPress, txtFRDProtecter.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDRICH.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keychar)
    End Sub
    ''' <summary>
    ''' The limits for the new term are set before the upfront values and riders are rebuilt from
    ''' them.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        If LoadComplete Then
            setBoundaryValues()
            PopulateUpfront()
            populateRider()
        End If
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' The PAN options are enabled only when the first pay mode, index 0, is chosen and TotalFPD is
    ''' at least 45000. For example, 50000 enables them, while 30000 disables them and clears all
    ''' three flags, so the save writes an empty Pan. An empty TotalFPD leaves everything as it was.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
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
    ''' <summary>
    ''' These three handlers keep the PAN choices exclusive: when one flag is True the other two are
    ''' cleared. Clearing a flag changes nothing in the others.
    ''' </summary>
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
    ''' <summary>
    ''' The term list is rebuilt first because the limits, validation, sum assured multiple, premium
    ''' and riders all follow from it. setFundGrid comes last so a lifecycle split uses the new Age.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then
            If cmbTerm.SelectedIndex > -1 Then
                Dim intSelectedTerm As Integer = 0
                intSelectedTerm = CInt(cmbTerm.SelectedItem)
            End If

            PopulateTerm()
            setBoundaryValues()
            ValidateInputData()
            calculateSAmultiple()

            populatePremiumAmount()
            populateRider()

            setFundGrid()

        End If
    End Sub
    Private Sub cmbRider_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRider.SelectedIndexChanged
        If LoadComplete Then
            ' Choosing Yes shows the accident and income rider controls and resets every rider value
            ' to 0, with both checkboxes unchecked. Choosing No hides them and also zeroes the
            ' values, so no earlier rider amounts carry over.
            If cmbRider.Text.ToUpper = "YES" Then
                chkAccidentrider.Visible = True
                chkIncomeRider.Visible = True
                lblFRDinfo2.Visible = True
                lblFRDinfo3.Visible = True
                txtFRDRiderSA3.Visible = True
                txtFRDRiderTerm3.Visible = True
                txtIncomeSArider.Visible = True
                txtIncomeriderTerm.Visible = True
                txtFRDRiderSA3.Clear()
                txtFRDRiderTerm3.Clear()
                txtIncomeSArider.Clear()
                txtIncomeriderTerm.Clear()
                ' Unchecking a checked rider raises its CheckedChanged handler, which calls
                ' populateRider while LoadComplete is True.
                chkAccidentrider.CheckState = CheckState.Unchecked
                chkIncomeRider.CheckState = CheckState.Unchecked
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtIncomeSArider.Text = 0
                txtIncomeriderTerm.Text = 0
            Else
                chkAccidentrider.Visible = False
                chkIncomeRider.Visible = False
                lblFRDinfo2.Visible = False
                lblFRDinfo3.Visible = False
                txtFRDRiderSA3.Visible = False
                txtFRDRiderTerm3.Visible = False
                txtIncomeSArider.Visible = False
                txtIncomeriderTerm.Visible = False
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtIncomeSArider.Text = 0
                txtIncomeriderTerm.Text = 0


            End If
        End If
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            ' An empty modal premium becomes 0 before the premium is recomputed for the new mode.
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            End If
            UpDatePremiumAmount()
        End If
    End Sub
    Private Sub CmbPPo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged

        ' A new premium option changes the limits and the list of allowed terms, so these are
        ' rebuilt before the sum assured multiple, premium and upfront values that depend on them.
        If LoadComplete Then
            setBoundaryValues()
            PopulateTerm()
            calculateSAmultiple()
            populatePremiumAmount()
            PopulateUpfront()
        End If

    End Sub
    Private Sub chkAccidentrider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAccidentrider.CheckedChanged
        If LoadComplete Then
            populateRider()
        End If
    End Sub
    Private Sub chkIncomeRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncomeRider.CheckedChanged
        If LoadComplete Then
            populateRider()
        End If
    End Sub
    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        If LoadComplete Then
            ' A new sum assured percentage resets the limits, then validates the inputs, then
            ' recomputes the premium in that order.
            setBoundaryValues()
            ValidateInputData()
            populatePremiumAmount()
        End If
    End Sub
    ''' <summary>
    ''' Any exception from PopulateUpfront is shown as a message instead of reaching the caller.
    ''' </summary>
    Sub CalculateSA()
        If LoadComplete Then
            Try
                PopulateUpfront()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged

    End Sub
End Class
