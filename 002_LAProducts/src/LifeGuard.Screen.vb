' Partial screen class for the LifeGuard product, built on Product. On load it reads age, term and
' amount limits from EBIParameters and fills the payment-mode, proof and proposal-date dropdowns.
' It then calls ProductChange, which sets the labels, riders, term limits and pay modes for the
' selected product type, and ends by rebuilding the term list through PopulateTerm. Changing any
' proposal-date combo recomputes Age, and once LoadComplete is set it also refreshes the upfront
' figures. UpdateMode refills the pay modes and can lock the ECS city to match the base product.
Option Explicit On 
Option Strict Off
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math
Imports ebix = BLApp.ExcelFunctions

Partial Public Class LifeGuard
    Inherits Product

    ''' <summary>
    ''' The limits must be read before ProductChange runs, because PopulateTerm compares Age with
    ''' iMinAge, iMaxAge and iMaxMaturityAge. The iMinTerm and iMaxTerm values read here are then
    ''' replaced by ProductChange for the chosen product type.
    ''' </summary>
    Private Sub LifeGuard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' While this is False, selections made below can still fire the date handler, but that
        ' handler skips PopulateUpfront until loading ends.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        objParameterToRead = New EBIParameters
        iMinAge = objParameterToRead.getValueForSArray("LGWR_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("LGWR_MaxApplicantAge", 0)
        iMaxMaturityAge = objParameterToRead.getValueForSArray("LGWR_RiderExitAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("LGWR_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("LGWR_MaxTerm", 0)
        dMinAP = objParameterToRead.getValueForSArray("LGWR_MinAP", 0)
        dMaxSA_LGWR = objParameterToRead.getValueForSArray("LGWR_MaxSA", 0)
        dMaxSA_LGSP = objParameterToRead.getValueForSArray("LGSP_MaxSA", 0)
        dMinSA_LGSP = objParameterToRead.getValueForSArray("LGSP_MinSA", 0)
        dMinADBRSA = objParameterToRead.getValueForSArray("LGWR_MinRiderADBR", 0)
        dMaxADBRSA = objParameterToRead.getValueForSArray("LGWR_MaxRiderADBR", 0)

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' ProductChange later reads this index so it can restore it after refilling the combo.
        cmbPODPaymentMode.SelectedIndex = 0

        'Populate First Premium Draft Payment Mode
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        'Populate ECS City
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        'Populate Proposal Creation Days
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now(), "dd/MMMM/yyyy")) - 1
        ' From April on, only the current year is listed. In January to March the previous year is
        ' added after it, and the current year stays selected.
        If DatePart("m", Now()) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If
        ' If the product type text matches none of the three branches, only PopulateTerm runs.
        ProductChange()
        ' The handler is called directly so that its effects apply to the first pay-mode
        ' selection.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        txtPODSumAssured.Text = 2550000
        txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
        cmbPODProductType.SelectedIndex = 0
        objParameterToRead = Nothing
        ' The guard is needed because PopulateTerm leaves the list empty when Age is above iMaxAge
        ' or below 18.
        If cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPODTermofIllustration.SelectedIndex = 0
        End If
        LoadComplete = True
    End Sub

    ''' <summary>
    ''' For every type, riders 2 and 3 are unchecked and cover 2 is zeroed, so no earlier rider
    ''' choice carries over when the type changes.
    ''' </summary>
    Private Sub ProductChange()
        ' The index is captured before PopulatePayModeRP refills the combo, and it is restored in
        ' the WROP and ROP branches.
        Dim iIndex As Short = cmbPODPaymentMode.SelectedIndex
        Dim objParameterstoRead1 As New EBIParameters
        If cmbPODProductType.Text = "WROP" Then
            lblInfo.Text = "OBTERO Talnerix Life Guard (T03)"
            chkPODRider1.Text = "Life Guard WROP"
            strrptHeader = "Level Term Assurance Without Return of Premium"
            strProductCode = "T03"
            LifeGuard = "LGWROP"
            chkPODRider2.Visible = True
            chkPODRider3.Visible = True
            txtPODRiderAmountCover2.Visible = True
            txtPODRiderAmountCover2.Text = 0
            chkPODRider2.Checked = False
            chkPODRider3.Checked = False
            iMinTerm = objParameterstoRead1.getValueForSArray("LGWR_MinTerm", 0)
            iMaxTerm = objParameterstoRead1.getValueForSArray("LGWR_MaxTerm", 0)

            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            cmbPODPaymentMode.SelectedIndex = iIndex
        ElseIf cmbPODProductType.Text = "ROP" Then
            lblInfo.Text = "OBTERO Talnerix Life Guard (T01)"
            chkPODRider1.Text = "Life Guard ROP"
            strrptHeader = "Level Term Assurance With Return of Premium"
            strProductCode = "T01"
            LifeGuard = "LGROP"
            chkPODRider2.Visible = True
            chkPODRider3.Visible = True
            txtPODRiderAmountCover2.Visible = True
            txtPODRiderAmountCover2.Text = 0
            chkPODRider2.Checked = False
            chkPODRider3.Checked = False
            iMinTerm = objParameterstoRead1.getValueForSArray("LGRP_MinTerm", 0)
            iMaxTerm = objParameterstoRead1.getValueForSArray("LGRP_MaxTerm", 0)

            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            cmbPODPaymentMode.SelectedIndex = iIndex
        ElseIf cmbPODProductType.Text = "SP" Then
            lblInfo.Text = "OBTERO Talnerix Life Guard (T02)"
            chkPODRider1.Text = "Life Guard SP"
            strrptHeader = "Level Term Assurance Single Premium"
            strProductCode = "T02"
            LifeGuard = "LGSP"
            chkPODRider2.Visible = False
            chkPODRider3.Visible = False
            txtPODRiderAmountCover2.Text = 0
            txtPODRiderAmountCover2.Visible = False
            chkPODRider2.Checked = False
            chkPODRider3.Checked = False
            ' The SP term range is fixed here rather than read from parameters, and SP uses its
            ' own pay-mode list and resets to its first entry.
            iMinTerm = 3
            iMaxTerm = 15
            PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeLGSP, blnShowDeleteButton)
            cmbPODPaymentMode.SelectedIndex = 0
        End If
        objParameterstoRead1 = Nothing
        ' The term list is rebuilt with the iMinTerm and iMaxTerm just set.
        PopulateTerm()
    End Sub

    ''' <summary>
    ''' Terms run from iMinTerm to iMaxTerm and stop at the term where Age plus term equals
    ''' iMaxMaturityAge. For example, Age 40, terms 5 to 30 and maturity age 65 give the terms 5 to
    ''' 25.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        Dim iTerm As Integer
        Dim iMaxTerm1 As Integer
        Dim iMinTerm1 As Integer
        Dim strTerm As String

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
        ' The current term is saved before the list is cleared, so it can be selected again if it
        ' is still offered.
        strTerm = cmbPODTermofIllustration.Text
        cmbPODTermofIllustration.Items.Clear()
        ' Above the maximum age the list stays empty and no term is selected.
        If Age > iMaxAge Then
            Exit Sub
        Else
            If Age >= 18 Then
                iMinTerm1 = iMinTerm
                iMaxTerm1 = iMaxTerm
                iTerm = iMinTerm1
                While iTerm <= iMaxTerm1
                    cmbPODTermofIllustration.Items.Add(iTerm)
                    ' The check comes after Add, so the term that reaches the maturity age is
                    ' still included.
                    If iTerm + Age = iMaxMaturityAge Then Exit While
                    iTerm = iTerm + 1
                End While
            End If
        End If
        ' When GetComboText returns -1 for the saved term, the first term is selected instead.
        If strTerm <> "" And strTerm <> "Select" Then
            If cmbPODTermofIllustration.Items.Count > 0 Then
                cmbPODTermofIllustration.SelectedIndex = IIf(GetComboText(strTerm, cmbPODTermofIllustration) = -1, 0, GetComboText(strTerm, cmbPODTermofIllustration))
            End If
        Else
            If cmbPODTermofIllustration.Items.Count > 0 Then
                cmbPODTermofIllustration.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        AgeorPCDChange()
        ' Upfront values are refreshed only after load has finished and LoadEXE is set.
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' Age changes only when all three parts of the date are selected.
        If Not cmbPODPCMonth.SelectedIndex = -1 And Not cmbPODPCDay.SelectedIndex = -1 And Not cmbPODPCYear.SelectedIndex = -1 Then
            ' For example, day 31 with month 4 gives DaysInMonth 30, which is less than 31, so the
            ' message is shown and Age keeps its old value.
            If Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Int32.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                ' The built date is passed to GetAgeCalcBD as a string.
                Age = GetAgeCalcBD(New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text)).ToString)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validating either the pay mode or the ECS city pushes the change to objFrmProduct, but only
    ''' when the delete button is hidden.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' The previous index is mapped through SetPayModeIndex after the refill. The ECS city is then
    ''' re-enabled unless the base product pays Monthly-ECS, in which case it copies the base
    ''' product's city and is locked.
    ''' </summary>
    Public Sub UpdateMode()
        Dim iIndex As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iIndex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub

End Class
