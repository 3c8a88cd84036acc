' Holds the GSIP-specific part of a product form: turning XML text into a DataSet, checking
' entered plan inputs against the GSIP term, age, premium and death-benefit rules, and emptying
' the GSIP table. Each edit to an LA control calls ChangeInLASection, which refreshes the LA
' details and pushes them to every product. UpdateLASection loads stored LA values into the
' controls and locks them. The first-premium amount and pay mode decide whether the PAN, Form 60
' and NRI checkboxes can be used, and those three flags clear each other so only one stays set.
Option Explicit On 

Imports System.Xml
Imports System.Text
Imports System.IO
Imports System.io.StringWriter
Imports System.Data.OleDb

Partial Public Class GrandParentSolutionConservative
    Inherits Product

#Region "Default Routines"

    ''' <summary>
    ''' XmlReadMode.Auto lets ReadXml use an inline schema if the text has one and infer a schema
    ''' otherwise; the text is trimmed first so leading whitespace does not break parsing.
    ''' </summary>
    Public Function create_dataSet(ByVal str As StringBuilder) As DataSet
        Dim oXMLDataSet As New DataSet
        Dim oXMLStringReader As New System.IO.StringReader(str.ToString.Trim())
        Dim oXMLReader As New XmlTextReader(oXMLStringReader)

        Dim Exp As Exception
        Try
            oXMLDataSet.ReadXml(oXMLReader, XmlReadMode.Auto)
            create_dataSet = oXMLDataSet
        Catch Exp

            ' On any parse failure the function returns Nothing rather than throwing, so callers
            ' must test the result before using it.
            oXMLDataSet = Nothing
            create_dataSet = oXMLDataSet

        End Try
    End Function

    ''' <summary>
    ''' Frequency 0 keeps the amount, 1 doubles it, and every other value is treated as monthly;
    ''' e.g. 5000 with frequency 1 gives 10000, and with frequency 2 gives 60000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            'monthly..
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If
    End Function

    ''' <summary>
    ''' Returns True unless ExecuteNonSql throws, in which case the exception is swallowed and False
    ''' is returned.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        ClearGSIP = True
        Dim strQuery(1) As String
        Try
            strQuery(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(strQuery)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns every failed rule as one semicolon-separated message; an empty string means all
    ''' checks passed. E.g. term 7/15, age 30, premium 18000 and death benefit 126000 produce "".
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim sResultString As New StringBuilder("")
        Dim blnValid As Boolean = True

        If (objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10) Then
            sResultString.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnValid = False
        End If


        ' Term must match the payment term exactly: 7 pairs with 15 and 10 pairs with 20; any
        ' other payment term still needs a term of 15 or 20.
        If (objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15) Then
            blnValid = False
            sResultString.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20) Then
            blnValid = False
            sResultString.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf (objTradInput.Term <> 20 And objTradInput.Term <> 15) Then
            blnValid = False
            sResultString.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20) Then
            blnValid = True
        ElseIf (objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15) Then
            blnValid = True
        End If


        ' Ages 0 to 60 are accepted, but age plus term must reach 18; e.g. age 2 with term 15
        ' gives 17 and is rejected.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                blnValid = False
                sResultString.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnValid = False
            sResultString.Append("Invalid entry Age; ")
        End If

        If (objTradInput.AnnualPremium < 12000) Then
            blnValid = False
            sResultString.Append("Annual Premium cannot be less then 12000; ")
        End If

        ' These checks only run while blnValid is still True, so they add a message only when no
        ' earlier rule has failed; a 7-year payment term needs at least 18000.
        If ((objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10) And blnValid) Then
            blnValid = False
            sResultString.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        If ((objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7) And blnValid) Then
            blnValid = False
            sResultString.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' Death benefit must equal annual premium times payment term exactly; e.g. 12000 over 10
        ' years requires 120000.
        If (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit) Then
            blnValid = False
            sResultString.Append("Invalid Death Benefit; ")
        End If

        Return sResultString.ToString()
    End Function

#End Region

#Region "Update LA Changes in all products"

    ''' <summary>
    ''' Clears blnSetData before SetLADetails, then the refreshed details are propagated to all
    ''' products, so the order of these two calls matters.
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


#End Region

    ''' <summary>
    ''' Fills LA controls from stored values and disables each one; setting a combo's SelectedIndex
    ''' to a new value raises its SelectedIndexChanged handler above, which runs ChangeInLASection.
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

    Public Overrides Sub PopulateUpfront()

        ' Upfront values are only computed once both LoadComplete and LoadEXE are True; before
        ' that the call does nothing.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()
    End Function

    Public Overrides Sub MaritalChange()
        ' UCase makes the comparison case-insensitive; any status other than married hides all
        ' spouse date-of-birth and age fields.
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


    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied box is reset to 0 so the premium text is never blank.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim KeyAsc As Integer
        KeyAsc = Asc(e.KeyChar)
        ' The key is swallowed whenever onlynumber returns True for its character code.
        e.Handled = onlynumber(KeyAsc)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Sub Enable_PAn()
        ' When TotalFPD is empty nothing changes; otherwise Double.Parse throws if the text is not
        ' numeric.
        If TotalFPD <> "" Then
            ' Only pay mode index 0 with a first premium of at least 45000 enables the three
            ' checkboxes; e.g. 44999 in mode 0, or 50000 in any other mode, disables them.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                ' Disabling also clears all three flags, so no PAN, Form 60 or NRI choice survives
                ' once the boxes are locked.
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Setting IsPan clears the other two flags, keeping the three choices mutually exclusive;
        ' the two handlers below do the same for their own flags.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

End Class
