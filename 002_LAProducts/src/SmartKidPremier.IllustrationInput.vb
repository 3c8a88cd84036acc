' Collects the life-assured and policy inputs from the form, checks them, and turns them into an
' illustration run. EBI_Generate is the main path: it reads the form into a fresh EbiInput and a
' set of _SKP fields, clears the SKP table, and then hands off to GenerateEBI_SKP. SetLADetails
' copies the application-level values into the shared Common fields only once per flag cycle.
' ArrangeFunds reads the fund percentages that EBI_Generate stores, so it gives meaningful labels
' only after a generation has populated EbiInput. The two premium helpers convert a modal premium
' into per-month or per-year amounts.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Partial Public Class SmartKidPremier
    Inherits Product


#Region "Decalrations"

#End Region

    ''' <summary>
    ''' Typed as Object, so any value can be assigned and it is stored in blnShowDeleteButton
    ''' without a type check.
    ''' </summary>
    Public Property ShowDeleteButton As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(value As Object)
            blnShowDeleteButton = value
        End Set
    End Property
    Public Sub SetLADetails()
        ' Common.blnSetData acts as a one-shot guard. Once it is True, later calls change nothing,
        ' so edits made afterwards are not copied unless the flag is cleared.
        If Common.blnSetData = False Then
            Common.strApplicationNumber = Me.AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = Me.IsSignedBI
            Common.strMICRCode = Me.MicrCode
            Common.strPINCode = Me.PinCode
            Common.blnHTWT = Me.IsHtWtSubmitted
            Common.blnNominee = Me.IsNomPropAppointee
            ' An empty TotalFPD becomes 0 through IIf; any other non-numeric text makes
            ' Double.Parse throw.
            Common.dblTotalFPD = Double.Parse(IIf(Equals(Me.TotalFPD, String.Empty), 0, Me.TotalFPD))
            Common.blnSetData = True
        End If
    End Sub
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every keystroke, so the report copy of the application number always matches the
        ' box before ChangeInLASection is called.
        Me.strApplicationNumber_ForPQSReport = Me.AppNo
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure after showing one message. Exit
    ''' Function returns the function's implicit result, which is False for a Boolean, so any failed
    ''' check returns False and only a full pass reaches Return True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnSuccess As Boolean
        blnSuccess = True
        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        ' The application number must be 8 to 15 characters long inclusive, so "1234567" fails and
        ' "12345678" passes.
        If Me.AppNo.Length < 8 Or Me.AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        ' MICR is optional because blank text skips the check. When present, it must be exactly 9
        ' characters and must not begin with "0".
        If Me.MicrCode.Trim <> "" And (Me.MicrCode.StartsWith("0") Or Me.MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        If Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        ' For example, "012345" is rejected for its leading zero, and "56001" is rejected for
        ' having five characters.
        If Me.PinCode.StartsWith("0") Or Me.PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        If Me.TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnSuccess = False
            Exit Function
        End If
        Return blnSuccess
    End Function

    ''' <summary>
    ''' One handler serves all four numeric boxes. Whatever Common.onlynumber returns for the key
    ''' code becomes e.Handled, and True discards the keystroke.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

#Region "Arranging the fund Det"

    ''' <summary>
    ''' Packs each nonzero fund into the lowest empty slot, Fund1 to Fund7, in a fixed order:
    ''' MultiCap Growth, Bluechip, Opportunities, Dynamic P/E, MultiCap Balanced, Income, Money
    ''' Market. For example, Bluechip 0.5 and Dynamic P/E 0.5 give Fund1 = "Bluechip Fund :50" and
    ''' Fund2 = "Dynamic P/E Fund :50", and the other slots stay empty.
    ''' </summary>
    Private Sub ArrangeFunds()
        ' All slots are cleared first because the Len(...) = 0 tests below treat an empty string
        ' as a free slot.
        Fund1 = ""
        Fund2 = ""
        Fund3 = ""
        Fund4 = ""
        Fund5 = ""
        Fund6 = ""
        Fund7 = ""

        If EbiInput.MultiCapGrowthPCT > 0 Then
            ' The fractions are stored as 0 to 1, so multiplying by 100 shows them as whole
            ' percentages in the label.
            Fund1 = "MultiCap Growth Fund :" & EbiInput.MultiCapGrowthPCT * 100
        End If
        If EbiInput.BluechipPCT > 0 And Len(Fund1) = 0 Then
            Fund1 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        ElseIf EbiInput.BluechipPCT > 0 Then
            Fund2 = "Bluechip Fund :" & EbiInput.BluechipPCT * 100
        End If
        If EbiInput.OpportunityPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 Then
            Fund1 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        ElseIf EbiInput.OpportunityPCT > 0 Then
            Fund3 = "Opportunities Fund :" & EbiInput.OpportunityPCT * 100
        End If
        If EbiInput.DynamicPEPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 Then
            Fund1 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        ElseIf EbiInput.DynamicPEPCT > 0 Then
            Fund4 = "Dynamic P/E Fund :" & EbiInput.DynamicPEPCT * 100
        End If
        If EbiInput.MultiCapBalPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 Then
            Fund1 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        ElseIf EbiInput.MultiCapBalPCT > 0 Then
            Fund5 = "MultiCap Balanced Fund :" & EbiInput.MultiCapBalPCT * 100
        End If
        If EbiInput.IncomePCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 Then
            Fund1 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Income Fund :" & EbiInput.IncomePCT * 100
        ElseIf EbiInput.IncomePCT > 0 Then
            Fund6 = "Income Fund :" & EbiInput.IncomePCT * 100
        End If
        If EbiInput.MoneyMarketPCT > 0 And Len(Fund1) = 0 And Len(Fund2) = 0 And Len(Fund3) = 0 And Len(Fund4) = 0 And Len(Fund5) = 0 And Len(Fund6) = 0 Then
            Fund1 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund2) = 0 Then
            Fund2 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund3) = 0 Then
            Fund3 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund4) = 0 Then
            Fund4 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund5) = 0 Then
            Fund5 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 And Len(Fund6) = 0 Then
            Fund6 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        ElseIf EbiInput.MoneyMarketPCT > 0 Then
            Fund7 = "Money Market Fund :" & EbiInput.MoneyMarketPCT * 100
        End If
    End Sub

#End Region
    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws if the total or modal premium box is empty or holds a decimal.
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub
    ''' <summary>
    ''' Returns the modal premium only in months when a payment falls due, and 0 otherwise. Yearly
    ''' or annual pays when intMonth Mod 12 = 1 (months 1, 13, 25...). Half-yearly pays when
    ''' intMonth Mod 6 = 1, so month 7 pays and month 8 returns 0. Any frequency starting with
    ''' "MONTHLY" pays every month. Frequency matching ignores case.
    ''' </summary>
    Public Function GetAnnualPremium_SKP(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency.ToUpper = "HALF-YEARLY") And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency.ToUpper.StartsWith("MONTHLY")) Then
            Return dblModalPremium
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Annualises a modal premium: half-yearly doubles it and monthly multiplies it by 12, so 1000
    ''' monthly gives 12000. An unrecognised frequency gives 0.
    ''' </summary>
    Public Function GetPremiumYearly(ByVal strPremiumFrequency As String, ByVal dblModalPremium As Double) As Double
        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency.ToUpper = "HALF-YEARLY") Then
            Return dblModalPremium * 2
        ElseIf (strPremiumFrequency.ToUpper.StartsWith("MONTHLY")) Then
            Return dblModalPremium * 12
        Else
            Return 0
        End If
    End Function

    Public Overrides Sub EBI_Generate()

        ' Runs before any parsing, so a bad premium box throws here before EbiInput is rebuilt.
        InsertProdToCombo()
        ' A new instance on every run means no value from an earlier illustration carries over.
        EbiInput = New EBIInputParameters

        sName_SKP = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        ' EbiInput.Term comes from cmbTerm, while iTerm_SKP and PremiumPaymentTerm both come from
        ' cmbPODTermOfIllustration.
        EbiInput.Term = Integer.Parse(cmbTerm.Text)
        EbiInput.DeathBenefit = Integer.Parse(txtPODSumAssured.Text)
        EbiInput.PremiumPaymentTerm = CShort(Convert.ToInt32(Val(cmbPODTermOfIllustration.Text)))

        iAge_SKP = Age
        iTerm_SKP = Integer.Parse(cmbPODTermOfIllustration.Text)
        dDeathBenefit_SKP = Integer.Parse(txtPODSumAssured.Text)
        If chkFRDRider1.Checked Then
            dADBRSA_SKP = Integer.Parse(txtFRDRiderSA1.Text)
            EbiInput.ADBRSumAssured = dADBRSA_SKP
        Else
            dADBRSA_SKP = 0
            EbiInput.ADBRSumAssured = 0
        End If
        dMSARSA_SKP = 0
        dCIRSA_SKP = 0
        If chkFRDRider2.Checked Then
            dIBR_SKP = Integer.Parse(txtFRDRiderSA2.Text)
            EbiInput.IBRSumAssured = dIBR_SKP
            ' Rider 2's sum assured feeds both IBR and CIR on EbiInput, while the separate
            ' dCIRSA_SKP and bCIR_SKP fields stay at 0 and False.
            EbiInput.CIRSumAssured = dIBR_SKP
        Else
            dIBR_SKP = 0
            EbiInput.IBRSumAssured = 0
            EbiInput.CIRSumAssured = 0
        End If
        dPremiumAmount_SKP = Integer.Parse(txtPODAnnualPremium.Text)
        ' The boxes hold whole percentages and "/" is floating division in VB, so "25" becomes
        ' 0.25. The matching _SKP field and EbiInput fraction are always set from the same box.
        dMaxPercent_SKP = Integer.Parse(txtFRDGrowth.Text) / 100
        EbiInput.MultiCapGrowthPCT = Integer.Parse(txtFRDGrowth.Text) / 100
        dMultPercent_SKP = Integer.Parse(txtFRDMultiplier.Text) / 100
        EbiInput.BluechipPCT = Integer.Parse(txtFRDMultiplier.Text) / 100
        dRichPercent_SKP = Integer.Parse(txtFRDRICH.Text) / 100
        EbiInput.OpportunityPCT = Integer.Parse(txtFRDRICH.Text) / 100
        dFBalPercent_SKP = Integer.Parse(txtFRDFlexiBal.Text) / 100
        EbiInput.DynamicPEPCT = Integer.Parse(txtFRDFlexiBal.Text) / 100
        dBalPercent_SKP = Integer.Parse(txtFRDBalance.Text) / 100
        EbiInput.MultiCapBalPCT = Integer.Parse(txtFRDBalance.Text) / 100
        dProPercent_SKP = Integer.Parse(txtFRDProtecter.Text) / 100
        EbiInput.IncomePCT = Integer.Parse(txtFRDProtecter.Text) / 100
        dPrePercent_SKP = Integer.Parse(txtFRDPreserver.Text) / 100
        EbiInput.MoneyMarketPCT = Integer.Parse(txtFRDPreserver.Text) / 100
        EbiInput.RGF = chkFRDRGF.Checked
        If EbiInput.RGF = True Then
            ' The RGF tranche is read only when RGF is ticked; otherwise the term is 0 and the
            ' combo is ignored.
            EbiInput.RGFTerm = Convert.ToInt32(cmbRGFTranch.Text)
        Else
            EbiInput.RGFTerm = 0
        End If
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.PremiumAmount = Integer.Parse(txtPODAnnualPremium.Text)
        ' "Fixed" maps to 1, "Trigger" maps to 2, and any other selection, including none, maps to
        ' 0.
        If cmbPortfolio.SelectedItem = "Fixed" Then
            EbiInput.PortfolioStratery = 1
        ElseIf cmbPortfolio.SelectedItem = "Trigger" Then
            EbiInput.PortfolioStratery = 2
        Else
            EbiInput.PortfolioStratery = 0
        End If
        bADBR_SKP = chkFRDRider1.Checked
        bCIR_SKP = False
        bMSAR_SKP = False
        bIBR_SKP = chkFRDRider2.Checked
        bWOP_SKP = chkFRDRider3.Checked
        ' Any gender other than "MALE", whatever its case, is treated as female and gets GenderID
        ' 2.
        If UCase(Gender) = "MALE" Then
            EbiInput.Gender = UCase(Gender)
            EbiInput.GenderID = 1
            ' The title is added after sName_SKP was built, so sName_SKP keeps the untitled name.
            EbiInput.FirstName = "Mr." & EbiInput.FirstName
        Else
            EbiInput.Gender = UCase(Gender)
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & EbiInput.FirstName
        End If
        If chkFRDRider3.Checked = True Then
            ' Convert.ToInt64 throws on empty rider text, so these boxes must be filled whenever
            ' rider 3 is ticked.
            EbiInput.WOPSumAssured = Convert.ToInt64(txtFRDRiderSA3.Text)
            EbiInput.WOPTerm = Convert.ToInt64(txtFRDRiderTerm3.Text)
            EbiInput.WOPPremium = Convert.ToInt64(txtFRDRiderTotalPremium.Text)
        Else
            EbiInput.WOPSumAssured = 0
            EbiInput.WOPTerm = 0
            EbiInput.WOPPremium = 0
        End If
        EbiInput.ChildAge = Convert.ToInt32(txtPODAgeofChildEntry.Text)
        EbiInput.ChildMaturityAge = Convert.ToInt32(txtPODAgeofChildMaturity.Text)
        txtSpousAge.Enabled = False
        If ChkJointLife.Checked = True Then
            EbiInput.SpouseName = txtSpouseName.Text
            EbiInput.SpouseAge = Convert.ToInt64(txtSpousAge.Text)
            ' The date string is built as year/month/day from the three combos and parsed with the
            ' current culture's rules. An invalid day for the month makes Convert.ToDateTime
            ' throw.
            EbiInput.SpouseDateOfBirth = Convert.ToDateTime(cmbSpouseYear.Text.Trim() + "/" + cmbSpouseMonth.Text.Trim() + "/" + cmbSpouseDay.Text)
        Else
            EbiInput.SpouseName = ""
            EbiInput.SpouseAge = 0
            ' Without joint life, the spouse date of birth is set to the current moment.
            EbiInput.SpouseDateOfBirth = DateTime.Now
        End If

        ' The bounds are upper limits, giving iTerm_SKP + 1 rows by 31 columns. ReDim without
        ' Preserve discards any earlier results.
        ReDim dEBIof10_SKP(iTerm_SKP, 30)
        ' Rows from the previous run are removed from the SKP table before generation, so the
        ' table holds only this illustration's output.
        sarrdbsql(0) = "Delete * from SKP"

        objDB.ExecuteNonSql(sarrdbsql)

        ' Runs last because it depends on EbiInput, the _SKP fields, the resized array and the
        ' emptied table prepared above.
        GenerateEBI_SKP()

    End Sub

End Class
