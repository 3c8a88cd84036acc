' Holds the screen logic for one product form. The estimated premium is pushed into a shared
' product list, and XML text is loaded into a DataSet. Term, age, premium and death-benefit inputs
' are checked, with problems returned as text. Each life-assured control change runs through one
' helper that reapplies the details and tells the parent product form. Other handlers switch
' between the fund-allocation and ATP/ATS panels, show spouse fields by marital status, and enable
' the PAN, Form 60 and NRI options from the first-premium amount and pay mode, keeping those three
' exclusive. Option Strict Off allows the implicit string-number conversions and late-bound sender
' access used below.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports VB = Microsoft.VisualBasic
Imports System.Text

Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits LAProducts.Product

    ''' <summary>
    ''' The premium is recalculated first so the text box holds current figures. A blank box becomes
    ''' "0" because Convert.ToInt64 accepts only integer text. The same amount is passed as both
    ''' values, with the mode fixed to "Yearly".
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = CStr(0)
        End If
        InsertIntoCombo(StrProductName, Convert.ToInt64(txtModalPremium.Text), "Yearly", Convert.ToInt64(txtModalPremium.Text))
    End Sub

    ''' <summary>
    ''' Parses the trimmed builder text as XML and lets ReadXml infer the schema. Any parse failure
    ''' returns Nothing instead of throwing, so callers must check for Nothing.
    ''' </summary>
    Public Function create_dataSet(ByVal str As System.Text.StringBuilder) As DataSet
        Dim ds As New DataSet
        Dim xmlFile As System.Xml.XmlTextReader

        ' Create the XmlTextReader with the XML stream.
        xmlFile = New System.Xml.XmlTextReader(New StringReader(str.ToString.Trim))
        ' With no resolver, external DTDs and entities referenced by the XML are not fetched.
        xmlFile.XmlResolver = Nothing

        Try
            ' Handle the DataSet exceptions.

            ' Create and fill the DataSet.
            ds.ReadXml(xmlFile, XmlReadMode.Auto)

            ' Return the DataSet.
            Return ds
        Catch
            ds = Nothing
            Return ds
        End Try
    End Function

    ''' <summary>
    ''' Frequency code 0 multiplies by 1 and code 1 by 2; every other code is treated as monthly.
    ''' For example, 1000 with code 2 gives 12000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            CalcAnnualPremium_GSIP = (dAnnualPremium_GSIP * 1)
        ElseIf iPremFrequency_GSIP = "1" Then
            CalcAnnualPremium_GSIP = (dAnnualPremium_GSIP * 2)
        Else
            CalcAnnualPremium_GSIP = (dAnnualPremium_GSIP * 12)
        End If
    End Function

    ''' <summary>
    ''' Removes every row from the GSIP table through objDB. It returns False only when the call
    ''' throws.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        Dim StrDeleteQuery(1) As String
        ClearGSIP = True
        Try
            ' Only element 0 of the query array is filled before the array is handed to
            ' ExecuteNonSql.
            StrDeleteQuery(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(StrDeleteQuery)
        Catch e As Exception
            ClearGSIP = False
        End Try
    End Function

    ''' <summary>
    ''' Collects each failed rule as a message ending in "; ". An empty result means every check
    ''' passed.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strMsg As New StringBuilder("")
        Dim blnDataOK As Boolean = True

        If Not (objTradInput.PremiumPaymentTerm = 7 Or objTradInput.PremiumPaymentTerm = 10) Then
            strMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnDataOK = False
        End If
        ' Term is tied to the payment term: 7 needs 15 and 10 needs 20. The general "20 or 15"
        ' branch is reached only when the payment term is neither 7 nor 10; payment term 5 with
        ' term 12 gets both messages.
        If objTradInput.PremiumPaymentTerm = 7 And Not objTradInput.Term = 15 Then
            blnDataOK = False
            strMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And Not objTradInput.Term = 20 Then
            blnDataOK = False
            strMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf Not (objTradInput.Term = 20 Or objTradInput.Term = 15) Then
            blnDataOK = False
            strMsg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            blnDataOK = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            blnDataOK = True
        End If

        ' Age must be 0 to 60 inclusive. Maturity age is Age plus Term, so age 2 with term 15
        ' gives 17 and fails.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If ((objTradInput.Age + objTradInput.Term) < 18) Then
                blnDataOK = False
                strMsg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnDataOK = False
            strMsg.Append("Invalid entry Age; ")
        End If

        ' The 7-year minimum of 18000 is added only when no earlier check has failed. For example,
        ' a premium of 15000 with payment term 7 and otherwise valid inputs gets that message.
        If objTradInput.AnnualPremium < 12000 Then
            blnDataOK = False
            strMsg.Append("Annual Premium cannot be less then 12000; ")
        ElseIf objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And blnDataOK Then
            blnDataOK = False
            strMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        ElseIf objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And blnDataOK Then
            blnDataOK = False
            strMsg.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal the annual premium times the payment term exactly, for
        ' example 12000 × 10 = 120000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            blnDataOK = False
            strMsg.Append("Invalid Death Benefit; ")
        End If

        Return strMsg.ToString

    End Function

    ''' <summary>
    ''' Every life-assured control handler below routes here. blnSetData is cleared before
    ''' SetLADetails runs, and the parent form then copies the LA data to all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the stored values into the life-assured controls and disables each one, making the
    ''' section read-only. Assigning a different SelectedIndex raises the matching change handler
    ''' above.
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
    ''' Runs only when both load flags are set. Validation runs before the upfront values are
    ''' allocated.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And Product.LoadEXE Then
            'Check for errors
            'Set Upfront
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub
    Private Function AllocateUpfrontValues()

    End Function

    ''' <summary>
    ''' The fund and month lists are cleared here because the ATP/ATS handler appends items each
    ''' time it runs. Without this, switching back and forth would build up repeated entries.
    ''' </summary>
    Private Sub RdbFundAllc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbFundAllc.CheckedChanged
        PnlATPATS.Visible = False
        PnlFundAllc.Visible = True
        cmbFunds.Items.Clear()
        txtFundName.Text = ""
        CmbAtpFund.Items.Clear()
        CmbTransferMonth.Items.Clear()
    End Sub

    Private Sub cmbFunds_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = Me.cmbFunds.Text
    End Sub

    ''' <summary>
    ''' Items are added without clearing first. The SelectedIndex = 0 assignments at the end need
    ''' the lists to be non-empty, which these adds guarantee.
    ''' </summary>
    Private Sub RdbATPATS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbATPATS.CheckedChanged
        PnlATPATS.Visible = True
        PnlFundAllc.Visible = False
        cmbFunds.Items.Add("Income Fund")
        CmbAtpFund.Items.Add("Bluechip Fund")
        CmbAtpFund.Items.Add("Multicapgrowth Fund")
        CmbAtpFund.Items.Add("Maximiser V")
        CmbAtpFund.Items.Add("Opportunities Fund")
        CmbTransferMonth.Items.Add("1")
        CmbTransferMonth.Items.Add("15")
        ' Every fund-ratio box is reset to 0 each time this panel is shown.
        txtFRDGrowth.Text = CStr(0)
        txtFRDMultiplier.Text = CStr(0)
        txtFRDRICH.Text = CStr(0)
        txtFRDFlexiBal.Text = CStr(0)
        txtFRDBalance.Text = CStr(0)
        txtFRDProtecter.Text = CStr(0)
        txtFRDPreserver.Text = CStr(0)
        txtFRDRGFFund5.Text = CStr(0)
        txtFRDRGFFund10.Text = CStr(0)
        txtFRDMaxV.Text = CStr(0)
        CmbAtpFund.SelectedIndex = 0
        cmbFunds.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
    End Sub

    Public Overrides Sub MaritalChange()
        ' UCase makes the "MARRIED" comparison case-insensitive, and the six spouse controls share
        ' one visibility.
        If UCase(MaritalStatus) = "MARRIED" Then
            cmbPODSPMonth.Visible = True
            cmbPODSPDay.Visible = True
            cmbPODSPYear.Visible = True
            lblPODSpouseDataofBirth.Visible = True
            txtPODSpouseAge.Visible = True
            lblSpouseAGe.Visible = True
        Else
            lblPODSpouseDataofBirth.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPYear.Visible = False
            txtPODSpouseAge.Visible = False
            lblSpouseAGe.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' A blank box is set back to 0 through late-bound access to sender.Text.
    ''' </summary>
    Private Sub txtModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (sender.Text Is String.Empty) Then
            sender.Text = 0
        End If
    End Sub


    ''' <summary>
    ''' One handler serves all the fund-ratio text boxes. Whatever onlynumber returns becomes
    ''' Handled, and True discards the key.
    ''' </summary>
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDRGFFund5.KeyPress, txtFRDRGFFund10.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDMaxV.KeyPress, txtFRDPreserver.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is blank, and Double.Parse throws if its text is not numeric.
    ''' Pay mode index 0 with a total of at least 45000 enables the three options, so 50000 enables
    ''' them. Any other case disables them and clears their flags, so 40000 unticks all three.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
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
    ''' PAN, Form 60 and NRI declaration are mutually exclusive: ticking any one clears the other
    ''' two flags.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    ''' <summary>
    ''' Ticking Form 60 clears the PAN and NRI flags, as above.
    ''' </summary>
    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    ''' <summary>
    ''' Ticking NRI clears the PAN and Form 60 flags, as above.
    ''' </summary>
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

End Class
