' Partial code for the ProtectPlus product covering three areas. The GSIP helpers add the product
' to a combo, build a DataSet from XML text, scale a premium by frequency, empty the GSIP table
' and validate GSIP inputs into a message string. The life assured (LA) handlers send every proof,
' code or checkbox change through ChangeInLASection, which refreshes the LA details and pushes
' them to the parent form. UpdateLASection copies stored values back into those controls and locks
' them. The first-premium controls decide whether the PAN, Form 60 and NRI checkboxes are usable,
' and these three flags clear one another when set.
Imports System.Text
Imports System.Data
Imports System.Math
Imports System.IO
Imports TradInput
Imports TradOutput
Imports LAProducts.Common
Imports System.Xml
Partial Public Class ProtectPlus
    Inherits Product

#Region "GSIP"
    Public Overrides Sub InsertProdToCombo()
        ' CalculateComboPremium runs first so txtModalPremium holds a current figure before it is
        ' read. Convert.ToInt64 then CInt throws if the text is not numeric or does not fit an
        ' Int32.
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, CInt(Convert.ToInt64(txtModalPremium.Text)), "Yearly", CInt(Convert.ToInt64(txtModalPremium.Text)))
    End Sub

    ''' <summary>
    ''' The builder's text is trimmed before parsing. Any parse failure returns Nothing instead of
    ''' throwing, so callers must test the result before using it.
    ''' </summary>
    Public Function create_dataSet(ByVal str As StringBuilder) As System.Data.DataSet

        Dim ds As New DataSet()
        Dim xmlStr As XmlTextReader
        xmlStr = New XmlTextReader(New StringReader(str.ToString().Trim()))
        Try
            ds.ReadXml(xmlStr, XmlReadMode.Auto)
            create_dataSet = ds
        Catch ex As Exception
            ds = Nothing
            create_dataSet = ds
        End Try
    End Function
    ''' <summary>
    ''' The Integer is compared with string literals, which VB converts for the comparison.
    ''' Frequency 0 keeps the amount, 1 doubles it, and any other value multiplies by 12. For
    ''' example, 1000 with frequency 3 gives 12000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If
    End Function

    ''' <summary>
    ''' Removes every row of GSIP, and only the first array slot holds a statement. Any exception
    ''' from ExecuteNonSql is swallowed and reported as False.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        Dim blnFlag As Boolean
        Dim a(1) As String
        blnFlag = True
        Try
            a(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(a)
        Catch ex As Exception
            blnFlag = False
        End Try
        Return blnFlag
    End Function

    ''' <summary>
    ''' All failures are appended to one string, so an empty result means the inputs passed.
    ''' DBCalculation is never returned; it only decides whether the later 10-year and 7-year
    ''' minimum-premium checks run.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String

        Dim strBuiltString As System.Text.StringBuilder
        Dim DBCalculation As Boolean
        strBuiltString = New System.Text.StringBuilder("")
        DBCalculation = True
        ' VB's And evaluates both sides, which has no effect here because both sides are plain
        ' property reads.
        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then
            strBuiltString.Append("Premium Payment Term should be either 7 or 10 years; ")
            DBCalculation = False
        End If

        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            DBCalculation = False
            strBuiltString.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            DBCalculation = False
            strBuiltString.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            DBCalculation = False
            strBuiltString.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            DBCalculation = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            DBCalculation = True
        End If

        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            ' Maturity age is Age plus Term. Age 2 with Term 15 gives 17, which is rejected.
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                DBCalculation = False
                strBuiltString.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            DBCalculation = False
            strBuiltString.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            DBCalculation = False
            strBuiltString.Append("Annual Premium cannot be less then 12000; ")
        End If
        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And DBCalculation = True Then
            DBCalculation = False
            strBuiltString.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' This check only fires when every earlier check passed. For example, PPT 7, Term 15, Age
        ' 30 and premium 15000 clears the 12000 floor but is caught here.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And DBCalculation = True Then
            DBCalculation = False
            strBuiltString.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' Death benefit must equal premium times PPT exactly. For example, 12000 over 10 years
        ' needs 120000.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            DBCalculation = False
            strBuiltString.Append("Invalid Death Benefit; ")
        End If

        Return strBuiltString.ToString()

    End Function
#End Region 'GSIP

    'To implement changes in dropdown selectedindexchange
    Private Sub ChangeInLASection()
        ' blnSetData is cleared before SetLADetails runs. UpdateLADataINALLPRODUCT is called
        ' afterwards so the parent form receives the freshly set details.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub


    ''' <summary>
    ''' Each LA control below has no logic of its own and routes every change through
    ''' ChangeInLASection.
    ''' </summary>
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
    Public Sub UpdateLASection()
        ' Each stored value is pushed into its control and the control is then disabled. If an
        ' assignment changes a combo's SelectedIndex, WinForms raises SelectedIndexChanged, which
        ' runs ChangeInLASection again.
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
        ' Nothing runs until both LoadComplete and LoadEXE are set. Validation happens before
        ' AllocateUpfrontValues.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub
    Private Function AllocateUpfrontValues()

    End Function
    Public Overrides Sub MaritalChange()
        ' UCase makes the match case-insensitive. Any status other than MARRIED, including an
        ' empty one, hides the spouse date-of-birth and age controls.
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
        ' sender is late-bound, so this works for any control with a Text property. Writing 0
        ' raises TextChanged again, but the text is then no longer empty, so the handler does not
        ' repeat.
        If Equals(sender.Text, String.Empty) Then sender.Text = 0

    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim AscKeyChar As Integer
        AscKeyChar = Asc(e.KeyChar)
        ' onlynumber's result becomes Handled, and True stops the key from reaching the textbox.
        e.Handled = onlynumber(AscKeyChar)

    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves the checkboxes as they are, and a non-numeric value makes
        ' Double.Parse throw. At pay mode index 0, 50000 enables all three boxes. 40000, or any
        ' other pay mode, disables them and clears all three flags.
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

    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkPan.CheckedChanged
        ' Setting one of PAN, Form 60 or NRI clears the other two, while unchecking leaves the
        ' others alone. The flags cleared here raise their own handlers, but those find their flag
        ' False and do nothing further.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

End Class
