' Drives the screen and data output for the SmartkidNewULRP product. On load, limits are read from
' the SKUL_ parameters and the combos and defaults are filled. A change of payment mode recomputes
' the annual and first premiums from the modal premium. Top-up and partial-withdrawal figures come
' from popup forms held in fields, and those lookups return 0 while a form is Nothing. The EBI
' button validates, generates and reports. WriteApplicantData and WriteProductData copy screen
' values into a shared DataSet, and rider rows depend on the blnIsFirstRiderDataFilled field,
' which persists between calls.
Imports System.Data.OleDb
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class SmartkidNewULRP
    Inherits LAProducts.Product

#Region "IDDP of the Planlet"

    ''' <summary>
    ''' Returns 0 whatever year is passed.
    ''' </summary>
    Private Function TheIDDPAmountForTheYear_SKUL(ByVal YearNo As Int16) As Double
        Return 0
    End Function

#End Region

#Region "IDDB of the Planlet"

    ''' <summary>
    ''' Returns 0 whatever year is passed.
    ''' </summary>
    Private Function TheIDDBAmountForTheYear_SKUL(ByVal YearNo As Int16) As Double
        Return 0
    End Function

#End Region

#Region "Top Up"

    ''' <summary>
    ''' Builds a key from the year, so year 3 reads "TopUpAmount3" from the top-up form. It returns
    ''' 0 when that form has not been created or the key yields Nothing. Double.Parse throws if the
    ''' stored value is not numeric.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double

        If IsNothing(frmtopup_SKNULRP) Then
            Return 0
        Else
            If Not IsNothing(frmtopup_SKNULRP.GetDesiredData("TopUpAmount" & YearNo)) Then
                Return Double.Parse(frmtopup_SKNULRP.GetDesiredData("TopUpAmount" & YearNo))
            Else
                Return 0
            End If
        End If

    End Function

    ''' <summary>
    ''' Same lookup as TheTopUpAmount but with keys such as "TopUpSumAssured3". It returns 0 when
    ''' the form is Nothing or the key is absent.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double

        If IsNothing(frmtopup_SKNULRP) Then
            Return 0
        Else
            If Not IsNothing(frmtopup_SKNULRP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
                Return Double.Parse(frmtopup_SKNULRP.GetDesiredData("TopUpSumAssured" & YearNo))
            Else
                Return 0
            End If
        End If

    End Function

#End Region

#Region "Partial Withdrawal of the Planlet"

    ''' <summary>
    ''' Scans the withdrawal form's collection, indexed from 1 to Count, for the first entry whose
    ''' iYearWD equals YearNo and returns its iAmountWD. An empty collection or no match gives 0,
    ''' and with duplicate years the first entry wins because of Exit For.
    ''' </summary>
    Private Function TheWithDrawlForTheYear_SKUL(ByVal YearNo As Int16) As Double

        Dim i As Int16

        Dim dblWithDrawlSA As Double

        If IsNothing(frmwithdrawal_SKNULRP) Then
            dblWithDrawlSA = 0
            ' Exit Function returns the function's own implicit value, which is 0 for a Double,
            ' not dblWithDrawlSA.
            Exit Function

        Else

            For i = 1 To frmwithdrawal_SKNULRP.GetDesiredCollection.Count
                If frmwithdrawal_SKNULRP.GetDesiredCollection(i).iYearWD = YearNo Then
                    dblWithDrawlSA = frmwithdrawal_SKNULRP.GetDesiredCollection(i).iAmountWD
                    Exit For
                Else
                    ' A non-matching entry only resets the value before a match is found; once a
                    ' match sets it, the loop has already exited.
                    dblWithDrawlSA = 0

                End If
            Next
            Return dblWithDrawlSA

        End If
    End Function


#End Region

#Region "Button Code"
    ''' <summary>
    ''' Combo is cleared before anything else runs. If validation fails, nothing is generated. If
    ''' ShowPopUp returns True, focus goes to the product form's popup and generation stops.
    ''' Otherwise EBI_Generate runs under a wait cursor, and the "SKULRP" report is produced only
    ''' when bComplete is set afterwards.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            'Generate EBI
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            If bComplete Then
                CReport("SKULRP")
            End If
            Me.Cursor = Cursors.Default
        End If

    End Sub

#End Region

#Region "Write Applicant Data"

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so both tables must already
    ''' hold a first row. Flag columns are stored as the strings "true" or "false", not as Booleans.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Comparing with the exact text "Not Submitted" decides the flag. A description of "Not
        ' Submitted" gives "false", and any other text, even empty, gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString

        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")

        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")

        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")

        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' AcceptChanges is called here on the applicant table only.
        dt.Tables("applicant").AcceptChanges()
    End Sub
#End Region

#Region "Write Product Data"

    ''' <summary>
    ''' ProductID 0 overwrites row 0 of "products". Any other ID appends a new row with
    ''' Application_Id 0 and products_Id set to that ID. Maturity age is Age plus the illustration
    ''' term, so age 30 with term 20 gives 50. Integer.Parse throws if the term text is not a whole
    ''' number. Checked riders are then written against the same ProductID.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim dr1, dr2, dr3, drPrdct As DataRow

        ' Set the Product Data value for modification
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermOfIllustration.Text
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            ' Both IIf branches are the same text, so productFPD is the modal premium whatever
            ' AgeProofType returns. IIf still evaluates AgeProofType.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            'product table
            drPrdct = dt.Tables("products").NewRow
            drPrdct("Application_Id") = 0
            drPrdct("products_Id") = ProductID
            drPrdct("productCode") = strProductCode
            drPrdct("productName") = StrProductName
            drPrdct("productSubName") = ""
            drPrdct("basePlanSumAssured") = txtPODSumAssured.Text
            drPrdct("basePremium") = txtPODModalPremium.Text
            drPrdct("totalPremiumWOXRT") = txtPODModalPremium.Text
            drPrdct("totalPremiumXRT") = txtPODModalPremium.Text
            drPrdct("modeOfPayment") = cmbPODPaymentMode.Text
            drPrdct("modeOfPaymentFPD") = PayModeFPD
            drPrdct("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            drPrdct("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            drPrdct("collectedProductFPD") = TotalFPD
            drPrdct("singlePremium") = ""
            drPrdct("comboSeqNo") = ComboSeqNo
            drPrdct("productTerm") = cmbPODTermOfIllustration.Text
            drPrdct("productMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
            drPrdct("productVestingAge") = ""
            drPrdct("modalPremium") = txtPODModalPremium.Text
            ' Same IIf as in the row-0 branch: productFPD is always the modal premium text.
            drPrdct("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)

            dt.Tables("products").Rows.Add(drPrdct)

        End If

        dt.Tables("products").AcceptChanges()

        ' The first checked rider overwrites row 0 of "riders" and sets blnIsFirstRiderDataFilled.
        ' Each later checked rider is appended as a new row. For example, with riders 1 and 3
        ' checked and the flag False, ADBR fills row 0 and WOPR becomes row 1. The flag is a class
        ' field and is not reset in this method, so it carries into later calls, where riders are
        ' appended.
        If chkFRDRider1.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider1.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA1.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm1.Text
                ' Rider maturity and vesting ages both use the base plan's end age, Age plus the
                ' illustration term, not the rider's own term text.
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else

                dr1 = dt.Tables("riders").NewRow
                dr1("products_Id") = ProductID
                dr1("riderCode") = "ADBR"
                dr1("riderName") = chkFRDRider1.Text
                dr1("riderSumAssured") = txtFRDRiderSA1.Text
                dr1("riderTerm") = txtFRDRiderTerm1.Text
                dr1("riderMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dr1("riderVestingAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows.Add(dr1)
                dt.Tables("riders").AcceptChanges()

            End If

        End If

        ' Same row-0-then-append rule as the first rider, with code "IBR".
        If chkFRDRider2.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "IBR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA2.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm2.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else

                dr2 = dt.Tables("riders").NewRow
                dr2("products_Id") = ProductID
                dr2("riderCode") = "IBR"
                dr2("riderName") = chkFRDRider2.Text
                dr2("riderSumAssured") = txtFRDRiderSA2.Text
                dr2("riderTerm") = txtFRDRiderTerm2.Text
                dr2("riderMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dr2("riderVestingAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows.Add(dr2)
                dt.Tables("riders").AcceptChanges()

            End If
        End If

        ' Same row-0-then-append rule, with code "WOPR".
        If chkFRDRider3.Checked Then
            If Not blnIsFirstRiderDataFilled Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "WOPR"
                dt.Tables("riders").Rows(0)("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0)("riderSumAssured") = txtFRDRiderSA3.Text
                dt.Tables("riders").Rows(0)("riderTerm") = txtFRDRiderTerm3.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows(0)("riderVestingAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else

                dr3 = dt.Tables("riders").NewRow
                dr3("products_Id") = ProductID
                dr3("riderCode") = "WOPR"
                dr3("riderName") = chkFRDRider3.Text
                dr3("riderSumAssured") = txtFRDRiderSA3.Text
                dr3("riderTerm") = txtFRDRiderTerm3.Text
                dr3("riderMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dr3("riderVestingAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows.Add(dr3)
                dt.Tables("riders").AcceptChanges()

            End If

        End If

        dt.Tables("products").AcceptChanges()

    End Sub

#End Region

#Region "Set Defult Properties of SmartKid ULRP"

    ''' <summary>
    ''' LoadComplete stays False while the limits, combos and defaults are set up, and becomes True
    ''' just before an edit-mode load. Delete-button visibility comes from blnShowDeleteButton,
    ''' which also controls whether the payment-mode and ECS handlers record base-product values.
    ''' </summary>
    Private Sub SmartkidNewULRP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        If blnSetData = True Then
            UpdateLASection()
        End If

        ' Reading parameter values from Parameter.XML file

        objParameterToRead = New EBIParameters
        ' Each limit is read from the parameter store by an "SKUL_" key at index 0. These values
        ' feed the premium and sum-assured defaults below and the rider age window in EDRiders.
        intMaxAge = objParameterToRead.getValueForSArray("SKUL_MaxApplicantAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("SKUL_MinApplicantAge", 0)
        intVestingAge = objParameterToRead.getValueForSArray("SKUL_VestingAge", 0)
        intMinTerm = objParameterToRead.getValueForSArray("SKUL_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("SKUL_MaxTerm", 0)
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SKUL_MinRiderEntryAge", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SKUL_MaxRiderEntryAge", 0)
        intMinRiderSA = objParameterToRead.getValueForSArray("SKUL_MinRiderSA", 0)
        intMaxRiderSA = objParameterToRead.getValueForSArray("SKUL_MaxRiderSA", 0)
        intRiderExitAge = objParameterToRead.getValueForSArray("SKUL_RiderExitAge", 0)
        intMinSA = objParameterToRead.getValueForSArray("SKUL_MinSA", 0)
        intMinAP = objParameterToRead.getValueForSArray("SKUL_MinAP", 0)
        intChildMinEntryAge = objParameterToRead.getValueForSArray("SKUL_MinChildAgeEntry", 0)
        intChildMaxEntryAge = objParameterToRead.getValueForSArray("SKUL_MaxChildAgeEntry", 0)
        intChildMinExitAge = objParameterToRead.getValueForSArray("SKUL_MinChildAgeExit", 0)
        intChildMaxExitAge = objParameterToRead.getValueForSArray("SKUL_MaxChildAgeExit", 0)

        ' Populating Combos
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' If this changes the selection, the payment-mode handler runs now, before the premium
        ' text is filled a few lines below. That handler puts 0 in an empty premium so
        ' Double.Parse has a number to work with.
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The modal premium and sum assured start at the minimum values read above.
        txtPODModalPremium.Text = intMinAP.ToString
        txtPODSumAssured.Text = intMinSA.ToString

        objParameterToRead = Nothing

        ' The defaults agree with each other: entry age 2 plus a 20-year term gives a maturity age
        ' of 22.
        txtPODAgeofChildEntry.Text = 2
        txtPODAgeofChildMaturity.Text = 22

        cmbPODTermOfIllustration.Text = 20

        chkFRDRGF.Visible = flgRGF
        btntopup.Visible = flgTopUp
        LoadComplete = True

        ' In edit mode the saved application is loaded after all defaults are set, so its values
        ' replace them.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

        objParameterToRead = Nothing

    End Sub

#End Region

#Region "Button for Partial Withdrawal"

    ''' <summary>
    ''' The withdrawal form is kept in a field, so the amounts entered in it are what
    ''' TheWithDrawlForTheYear_SKUL reads later.
    ''' </summary>
    Private Sub btnWithDrawal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWithDrawal.Click

        Dim i As Integer
        Dim intIndex As Integer
        Dim k As Integer

        ' The withdrawal form is created once and reused across openings until it is discarded
        ' below. Its term and year lists are set again on every opening.
        If IsNothing(frmwithdrawal_SKNULRP) Then
            frmwithdrawal_SKNULRP = New frmWirhDrawalNew
            frmwithdrawal_SKNULRP.CloseMe = False
        End If
            ' The term and the maximum of 5 are written again on every opening, so a term changed
            ' on the main screen reaches the form.
            frmwithdrawal_SKNULRP.ProductTerm = cmbPODTermOfIllustration.Text
            frmwithdrawal_SKNULRP.MaximumWithdrawal = 5

            ' Combos 4 to 13 are each refilled with years 6 up to the term, and the earlier
            ' selection is kept but clamped. With term 20 there are 15 items (indexes 0 to 14), so
            ' a previous index of 17 becomes 14, which is year 20. With a term below 6 the list is
            ' empty and the index becomes -1. When a combo is empty before refilling, intIndex
            ' keeps the value read for the previous combo, or 0 for the first.
            For i = 4 To 13
                If frmwithdrawal_SKNULRP.GetRequired_WithDrawalCombo(i).Items.Count > 0 Then
                    intIndex = frmwithdrawal_SKNULRP.GetRequired_WithDrawalCombo(i).SelectedIndex
                End If

                frmwithdrawal_SKNULRP.GetRequired_WithDrawalCombo(i).Items.Clear()

                For k = 6 To Integer.Parse(cmbPODTermOfIllustration.Text)
                    frmwithdrawal_SKNULRP.GetRequired_WithDrawalCombo(i).Items.Add(k)
                Next

                frmwithdrawal_SKNULRP.GetRequired_WithDrawalCombo(i).SelectedIndex = Math.Min(intIndex, frmwithdrawal_SKNULRP.GetRequired_WithDrawalCombo(i).Items.Count - 1)
            Next


        frmwithdrawal_SKNULRP.ShowDialog()

        ' After a successful save the button turns white, which shows on the main screen that
        ' withdrawals are entered.
        If frmwithdrawal_SKNULRP.SavedSuccessfully = True Then
            btnWithDrawal.BackColor = Color.White
        End If

        ' When the form asks to be closed, it is disposed and the field cleared, and the button
        ' turns gray. From then on every year's withdrawal lookup returns 0 until the form is
        ' created again.
        If frmwithdrawal_SKNULRP.CloseMe = True Then
            frmwithdrawal_SKNULRP.Dispose()
            frmwithdrawal_SKNULRP = Nothing
            btnWithDrawal.BackColor = Color.Gray
        End If

    End Sub

#End Region

#Region "Facilate the Agent and Flow Of the code of SmartKidNewULRP"

    ''' <summary>
    ''' The ECS city index is recorded only for the base product, meaning when the delete button is
    ''' hidden, and only under "Monthly-ECS".
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If

    End Sub


    ''' <summary>
    ''' An empty premium is replaced with 0 before recomputing, because UpDatePremiumAmount parses
    ''' the text with Double.Parse. The chosen mode is recorded only for the base product.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If

        UpDatePremiumAmount()

        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

    End Sub

    ''' <summary>
    ''' The ECS city combo is shown only for "Monthly-ECS" and defaults to the first city if none is
    ''' picked. Annual and first premiums are multiples of the modal premium. Yearly gives ×1 and
    ''' ×1. Half-Yearly gives ×2 and ×1. Monthly cash, cheque or demand draft gives ×12 and ×4, so
    ''' 1000 gives 12000 and 4000. Any other mode, including Monthly-ECS, gives ×12 and ×2, so 1000
    ''' gives 12000 and 2000.
    ''' </summary>
    Private Sub UpDatePremiumAmount()

        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))

        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))

        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)

        Else
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)

        End If

    End Sub


#End Region

    ''' <summary>
    ''' Term population here only re-applies the rider age rules in EDRiders.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        EDRiders()

    End Sub
    ''' <summary>
    ''' Passes the product form and the ULIP QPE report path to QPE.
    ''' </summary>
    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub
    ''' <summary>
    ''' The riders are enabled only when Age lies within the rider entry-age limits, both ends
    ''' included. Otherwise all three are unchecked and disabled, and their sum-assured and term
    ''' boxes are cleared. The sum-assured boxes are also made read-only and removed from the tab
    ''' order. The enabling branch leaves ReadOnly and TabStop as they were.
    ''' </summary>
    Private Sub EDRiders()
        If Integer.Parse(Age) >= intMinRiderEntryAge And Integer.Parse(Age) <= intMaxRiderEntryAge Then
            chkFRDRider1.Enabled = True
            chkFRDRider2.Enabled = True
            chkFRDRider3.Enabled = True
        Else

            chkFRDRider1.Enabled = False
            chkFRDRider2.Enabled = False
            chkFRDRider3.Enabled = False

            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False

            txtFRDRiderSA1.Text = ""
            txtFRDRiderSA2.Text = ""
            txtFRDRiderSA3.Text = ""

            txtFRDRiderSA1.ReadOnly = True
            txtFRDRiderSA2.ReadOnly = True
            txtFRDRiderSA3.ReadOnly = True

            txtFRDRiderSA1.TabStop = False
            txtFRDRiderSA2.TabStop = False
            txtFRDRiderSA3.TabStop = False

            txtFRDRiderTerm1.Text = ""
            txtFRDRiderTerm2.Text = ""
            txtFRDRiderTerm3.Text = ""

        End If

    End Sub
End Class
