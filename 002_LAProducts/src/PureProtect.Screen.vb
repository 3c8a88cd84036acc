' Drives the screen for a term-assurance product whose Classic and Elite variants share one form.
' On load it reads age, term, sum-assured and rider limits from EBIParameters, fills the
' drop-downs and sets default values. Changing the product type swaps the report labels, product
' code and term limits, then rebuilds the term list from the applicant's age. That age comes from
' the three date combos, so Age must be set before PopulateTerm runs. Once loading has finished,
' date changes also refresh the upfront figures.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Public Class PureProtect
    Inherits Product

#Region " Private Variables "

#End Region

    Private Sub PureProtect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps the date-combo handler from calling PopulateUpfront while the combos below are
        ' being filled and selected.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then Call UpdateLASection()

        ' Every limit is read with index 0 from one parameter object, which is released near the
        ' end of the load once all reads and ProductChange are done.
        objParameterToRead = New EBIParameters

        iMinAge = objParameterToRead.getValueForSArray("PPC_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("PPC_MaxApplicantAge", 0)
        iMaxMaturityAge = objParameterToRead.getValueForSArray("PPC_MaxMaturityAge", 0)
        iMinRiderEntryAge = objParameterToRead.getValueForSArray("PPC_MinRiderEntryAge", 0)
        iMaxRiderEntryAge = objParameterToRead.getValueForSArray("PPC_MaxRiderEntryAge", 0)
        iMaxRiderAxitAge = objParameterToRead.getValueForSArray("PPC_RiderExitAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("PPC_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("PPC_MaxTerm", 0)

        '----- Parameter to read for PureProtectClassic 
        dMinAP = objParameterToRead.getValueForSArray("PPC_MinAP", 0)
        dMaxSA_PPC = objParameterToRead.getValueForSArray("PPC_MaxSA", 0)
        dMinSA_PPC = objParameterToRead.getValueForSArray("PPC_MinSA", 0)

        dMinADBRSA = objParameterToRead.getValueForSArray("PPC_MinRiderADBR", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("PPC_MaxRiderADBR", 0)

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        ' The day index is the day minus one, so the 15th selects index 14. Setting the day and
        ' month fires the date handler, but Age is only computed once all three combos have a
        ' selection, which first happens when the year is selected.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' From April onward only the current year is offered. In January to March the previous
        ' year is added after it, and the current year stays selected.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If

        Call ProductChange()

        Call cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        ' The base sum assured defaults to 2,500,000 and is copied into the first rider's cover so
        ' both start equal.
        txtPODSumAssured.Text = CStr(2500000)
        txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
        cmbPODProductType.SelectedIndex = 1
        flgEllite = True
        objParameterToRead = Nothing
        ' Defaults to the longest term, the last item, and copies it into the first rider's term.
        If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = cmbPODTermofIllustration.Items.Count - 1
        txtPODRiderTerm1.Text = cmbPODTermofIllustration.Text
        LoadComplete = True
    End Sub

    Private Sub ProductChange()
        ' The payment-mode index is saved before the combo is refilled and restored afterwards, so
        ' the user's choice survives a product switch.
        Dim SessPaymentMode As Int16 = cmbPODPaymentMode.SelectedIndex
        Dim objParameters As EBIParameters = New EBIParameters()
        ' The Classic text is compared with a trailing space. Text that matches neither branch
        ' leaves the codes and term limits as they were, but PopulateTerm still runs.
        If cmbPODProductType.Text = "Pure Protect Classic " Then
            lblInfo.Text = "OBTERO Pru Pure Protect Classic (T20)"
            chkPODRider1.Text = "Pure Protect Classic"
            strrptHeader = "Level Term Assurance Without Return of Premium"
            strProductCode = "T20"
            PureProtect = "PureProtect"
            strPrductsubname = "CL"
            chkPODRider2.Visible = True
            chkPODRider3.Visible = True
            txtPODRiderAmountCover2.Visible = True
            txtPODRiderAmountCover2.Text = 0
            chkPODRider2.Checked = False
            chkPODRider3.Checked = False
            ' Classic reads the PPC term limits and Elite the PPE ones, replacing the limits read
            ' at load.
            iMinTerm = objParameters.getValueForSArray("PPC_MinTerm", 0)
            iMaxTerm = objParameters.getValueForSArray("PPC_MaxTerm", 0)
            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            cmbPODPaymentMode.SelectedIndex = SessPaymentMode
        ElseIf cmbPODProductType.Text = "Pure Protect Elite" Then ' Pure Protect Elite
            lblInfo.Text = "OBTERO Pru Pure Protect Elite (T21)"
            chkPODRider1.Text = "Pure Protect Elite"
            strrptHeader = "Level Term Assurance With Return of Premium"
            strProductCode = "T21"
            PureProtect = "PureProtect"
            strPrductsubname = "EL"
            chkPODRider2.Visible = True
            chkPODRider3.Visible = True
            txtPODRiderAmountCover2.Visible = True
            txtPODRiderAmountCover2.Text = 0
            chkPODRider2.Checked = False
            chkPODRider3.Checked = False
            iMinTerm = objParameters.getValueForSArray("PPE_MinTerm", 0)
            iMaxTerm = objParameters.getValueForSArray("PPE_MaxTerm", 0)
            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            cmbPODPaymentMode.SelectedIndex = SessPaymentMode
        End If
        objParameters = Nothing
        Call PopulateTerm()
    End Sub

    Public Overrides Sub PopulateTerm()
        Dim intYearCtr As Integer
        Dim strTerm As String

        ' Riders 2 and 3 are unticked and disabled while the applicant's age is outside the
        ' allowed applicant range.
        If Age < iMinAge Or Age > iMaxAge Then
            chkPODRider2.Checked = False
            chkPODRider2.Enabled = False
            chkPODRider3.Checked = False
            chkPODRider3.Enabled = False
        Else
            chkPODRider2.Enabled = True
            chkPODRider3.Enabled = True
        End If

        If Age >= iMinAge And Age <= iMaxAge Then
            chkPODRider2.Enabled = True
        Else
            chkPODRider2.Checked = False
        End If

        ' The current term text is kept so it can be reselected after the list is rebuilt.
        strTerm = cmbPODTermofIllustration.Text
        cmbPODTermofIllustration.Items.Clear()

        If Age > iMaxAge Then
            Exit Sub
        End If
        ' Terms run from iMinTerm upward and stop once Age plus the term equals iMaxMaturityAge.
        ' For example, with Age 40, maturity age 75 and a minimum term of 5, the items are 5 to
        ' 35. The stop test is equality, and under 18 the list stays empty.
        If Age >= 18 Then
            For intYearCtr = iMinTerm To iMaxTerm
                cmbPODTermofIllustration.Items.Add(intYearCtr)
                If (intYearCtr + Age) = iMaxMaturityAge Then
                    Exit For
                End If
            Next
        End If
        If strTerm <> "" And strTerm <> "Select" Then
            ' The earlier term is reselected if it is still in the list, otherwise the first item.
            ' With no earlier choice, the longest term is selected.
            If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = IIf(GetComboText(strTerm, cmbPODTermofIllustration) = -1, 0, GetComboText(strTerm, cmbPODTermofIllustration))
        Else
            If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = cmbPODTermofIllustration.Items.Count - 1
        End If
        ' Runs after the list is rebuilt so the rider terms follow the new selection.
        Call RiderTerm_changed()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        Call AgeorPCDChange()
        ' Upfront figures are only recomputed after loading has completed and while LoadEXE is
        ' set.
        If LoadComplete And LoadEXE Then
            Call PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then
            ' An impossible date, such as day 31 in month 4 (30 < 31), shows a message and leaves
            ' Age unchanged. The month combo's text is parsed as an integer here.
            If Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                ' Date.Parse reads this month/day/year string with the invariant culture.
                Age = GetAgeCalcBD(CDate(Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString))
            End If
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' The product form's payment mode is only updated when the delete button is hidden.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    Public Sub UpdateMode()
        ' The saved index is passed through SetPayModeIndex after the refill rather than restored
        ' directly.
        Dim SessPaymentMode As Int16 = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(SessPaymentMode)
        cmbPODECSCity.Enabled = True
        ' When the base product pays Monthly-ECS, this screen's ECS city is forced to the base
        ' product's city and locked. Otherwise it stays editable.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()
        ' Uses the rider entry-age limits, not the applicant age range that PopulateTerm checks.
        iAge = Age

        If iAge >= iMinRiderEntryAge And iAge <= iMaxRiderEntryAge Then
            chkPODRider2.Enabled = True
            txtPODRiderAmountCover2.Enabled = True
            chkPODRider3.Enabled = True
            txtPODRiderAmountCover2.Enabled = True
        Else
            chkPODRider2.Enabled = False
            chkPODRider2.Checked = False
            txtPODRiderAmountCover2.Enabled = False
            chkPODRider3.Checked = False
            chkPODRider3.Enabled = False
            txtPODRiderAmountCover2.Enabled = False
            ' Outside the rider entry ages, rider amounts are cleared (the ADB cover to 0, which the
            ' premium and illustration read as a number) as well as disabled.
            txtWOP.Text = ""
            txtPODRiderAmountCover2.Text = "0"
            txtADBRRider.Text = ""
        End If
    End Sub

End Class
