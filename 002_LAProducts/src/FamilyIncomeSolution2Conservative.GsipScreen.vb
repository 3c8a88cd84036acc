' Drives the screen logic of a product form: it pushes the premium into a combo, validates GSIP
' inputs, clears the GSIP table, and keeps the LA fields and the PAN-related checkboxes
' consistent. Every LA control change goes through one routine that refreshes the LA details and
' then passes them to all open products. UpdateLASection does the reverse, loading stored values
' into the controls and locking them. The payment-mode and first-premium handlers share one
' routine that enables or clears the PAN, Form 60 and NRI options, and the three checkbox handlers
' keep those flags mutually exclusive.
Imports System
Imports System.Xml
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product

    '------------------------------------------------------------------
    'Variables and collections for Business logic of product  

    '''Variables
    '-----------'    '

    Public Overrides Sub InsertProdToCombo()
        ' The combo premium is calculated before the modal premium text is read. That text goes
        ' through Int64 and then Integer, so empty or non-integer text throws here. The same value
        ' is passed as both amounts, with a "Yearly" label.
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, CInt(Convert.ToInt64(txtModalPremium.Text)), "Yearly", CInt(Convert.ToInt64(txtModalPremium.Text)))
    End Sub

    '-- Create Dataset from Xml String
    Function create_dataSet(ByVal str As StringBuilder) As DataSet
        Dim ds As DataSet = New DataSet
        ' The input is trimmed before parsing, so leading or trailing whitespace around the XML
        ' root does not cause a read failure.
        Dim reader As New XmlTextReader(New IO.StringReader(str.ToString.Trim()))

        Try
            ' Auto mode lets the DataSet infer its schema from the XML. Any read failure returns
            ' Nothing instead of throwing, so callers must test the result for Nothing.
            ds.ReadXml(reader, XmlReadMode.Auto)
            Return ds
        Catch ex As Exception
            ds = Nothing
            Return ds
        End Try
    End Function

    ''' <summary>
    ''' Frequency code 0 multiplies by 1, code 1 by 2, and any other code by 12. For example, 1500
    ''' with code 2 gives 18000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            Return dAnnualPremium_GSIP * 1.0
        ElseIf iPremFrequency_GSIP = "1" Then
            Return dAnnualPremium_GSIP * 2.0
        Else
            Return dAnnualPremium_GSIP * 12.0
        End If
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' <Method>Clear GSIP Table</Method>
    ''' </summary>
    ''' ============================================================================

    Public Function ClearGSIP() As Boolean
        ' The result starts as True and becomes False only if the delete throws.
        ClearGSIP = True
        Dim strClearData(1) As String
        Try
            'Clear GSIP Table
            strClearData(0) = "Delete * from GSIP"

            objDB.ExecuteNonSql(strClearData)
        Catch ex As Exception
            ClearGSIP = False
        End Try
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' <Method> Function for Validations of GSIP </Method>
    ''' </summary>
    ''' ============================================================================

    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        ' Each failed rule appends its message followed by "; ", so several failures appear
        ' together in one string.
        Dim strMsg As StringBuilder = New StringBuilder("")
        Dim IsValid As Boolean = True

        ' The premium payment term must be exactly 7 or 10.
        If Not (objTradInput.PremiumPaymentTerm = 7) And Not (objTradInput.PremiumPaymentTerm = 10) Then
            strMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
            IsValid = False
        End If

        ''Check Term
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            ' The branches are checked in order and the first match wins. A payment term of 7
            ' requires a term of 15, and 10 requires 20. With any other payment term, only the
            ' check that the term is 15 or 20 applies. For example, PPT 7 with term 20 reports
            ' only the 15-year message.
            IsValid = False
            strMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            IsValid = False
            strMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf Not (objTradInput.Term = 20) And Not (objTradInput.Term = 15) Then
            IsValid = False
            strMsg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            IsValid = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            IsValid = True
        End If

        ''Age Check
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            ' Maturity age is Age plus Term, and the entry age must be from 0 to 60 inclusive. For
            ' example, age 2 with term 15 gives 17, which is rejected.
            If objTradInput.Age + objTradInput.Term < 18 Then
                IsValid = False
                strMsg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            IsValid = False
            strMsg.Append("Invalid entry Age; ")
        End If

        ' A flat floor of 12000 applies whatever the payment term.
        If objTradInput.AnnualPremium < 12000 Then
            IsValid = False
            strMsg.Append("Annual Premium cannot be less then 12000; ")
        End If

        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And IsValid = True Then
            IsValid = False
            strMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' This term-specific minimum is added only when every earlier rule passed. For example,
        ' 15000 with PPT 7, term 15 and age 30 fails here because 15000 is below 18000.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And IsValid = True Then
            IsValid = False
            strMsg.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal the annual premium times the payment term exactly. For
        ' example, 18000 × 7 = 126000.
        If Not (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm = objTradInput.DeathBenefit) Then
            IsValid = False
            strMsg.Append("Invalid Death Benefit; ")
        End If



        ' Validity is conveyed only by whether the returned string is empty.
        Return strMsg.ToString
    End Function

    Private Sub ChangeInLASection()
        'Call function when LA textbox change
        blnSetData = False
        ' blnSetData is cleared before SetLADetails runs, and the update is pushed to every open
        ' product afterwards. The LA handlers below all trigger this same two-step refresh.
        SetLADetails()
        'Call function when LA textbox change to update all the LA detail in all open product
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each of these LA control handlers delegates to ChangeInLASection and does nothing else.
    ''' </summary>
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

    Public Sub UpdateLASection()
        ' Each stored value is copied into its LA property or selection, and the matching control
        ' is then disabled, which leaves the whole section read-only.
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

#Region "UpfrontCheck"

    Public Overrides Sub PopulateUpfront()
        ' Nothing runs until loading has completed and LoadEXE is set. Input validation runs
        ' before the upfront values are allocated.
        If LoadComplete And Product.LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function


#End Region 'Upfront Check

#Region "Marital Status  Changes"

    Public Overrides Sub MaritalChange()
        ' UCase makes the comparison case-insensitive. Any status other than MARRIED hides every
        ' spouse date-of-birth and age control.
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
#End Region
    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Empty text is replaced with 0, so later numeric conversions of the premium text get a
        ' number.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        ' The result of onlynumber becomes Handled, and a True result suppresses the keystroke.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Sub Enable_PAn()
        ' An empty TotalFPD leaves the checkboxes untouched. Otherwise, pay mode index 0 with a
        ' total of at least 45000 enables all three options; for example, 50000 enables them. Any
        ' other case disables them and clears all three flags; for example, 40000 clears them.
        ' Non-numeric text makes Double.Parse throw.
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

    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Ticking PAN clears Form 60 and NRI, so at most one of the three is set. Unticking
        ' changes nothing else.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        ' Ticking Form 60 likewise clears the PAN and NRI flags.
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        ' Ticking NRI clears PAN and Form 60, which completes the mutual exclusion among the three
        ' flags.
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
End Class
