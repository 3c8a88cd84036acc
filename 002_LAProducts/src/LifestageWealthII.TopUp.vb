' Builds the benefit illustration for LifeStage Wealth II and copies its applicant and product
' details into a DataSet. The generate button validates input, may hand focus to a pop-up instead,
' then runs EBI_Generate and, when bComplete is set, builds the report with a flag taken from the
' RGF checkbox. The top-up lookups read per-year values from frmtopup_LSWII and yield 0 when that
' form or a value is absent. The write methods fill row 0 of existing tables or append rows. The
' shared Product.blnIsFirstRiderDataFilled flag decides whether a rider fills the first riders row
' or adds a new one.
#Region "Imports"

Imports System.Xml
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel
Imports System.Deployment.Application
Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Data.OleDb

#End Region

Partial Public Class LifestageWealthII
    Inherits Product

#Region "Variables"
#End Region

#Region "Forms Designer Variables"

#End Region

#Region "Functions"
    Private Function TheIDDPAmountForTheYear_LSWII(ByVal YearNo As Short) As Double
        Return 0
    End Function

    Private Function TheIDDBAmountForTheYear_LSWII(ByVal YearNo As Short) As Double
        Return 0
    End Function

    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        Dim dblTopUpAmount As Double
        ' With no top-up form created there are no top-ups, so every year yields 0.
        If IsNothing(frmtopup_LSWII) Then
            Return 0
        End If

        ' The key is built from the year, so year 3 looks up "TopUpAmount3". When the lookup
        ' returns Nothing, dblTopUpAmount keeps its default of 0. Double.Parse throws if the
        ' stored text is not numeric.
        If Not IsNothing(frmtopup_LSWII.GetDesiredData("TopUpAmount" & YearNo)) Then
            dblTopUpAmount = Double.Parse(frmtopup_LSWII.GetDesiredData("TopUpAmount" & YearNo))
        End If

        Return dblTopUpAmount
    End Function

    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        Dim dblTopUpSumAssured As Double
        If IsNothing(frmtopup_LSWII) Then
            Return 0
        End If


        ' Same pattern as the amount lookup, with a key such as "TopUpSumAssured5" for year 5, and
        ' 0 when nothing is stored.
        If Not IsNothing(frmtopup_LSWII.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            dblTopUpSumAssured = Double.Parse(frmtopup_LSWII.GetDesiredData("TopUpSumAssured" & YearNo))
        End If

        Return dblTopUpSumAssured
    End Function
#End Region

#Region "EBI Generate"

    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        ' Cleared at the start of each click, before validation runs.
        Combo = False

        'This function returns true if all data is correctly entered.
        Dim blnShowPopUp As Boolean
        Dim blnChk As Boolean
        ' When validation fails, nothing below runs and the cursor is left unchanged.
        blnShowPopUp = ValidateInputData()
        If (blnShowPopUp) Then
            ' A true result means the pop-up needs attention, so focus moves to it and no
            ' illustration is generated on this click.
            blnChk = ShowPopUp()
            If (blnChk) Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If


            Me.Cursor = Cursors.WaitCursor

            EBI_Generate()
            ' Read after EBI_Generate returns and before the report is built.
            RGFTranch_term = EbiInput.RGFTerm
            ' The report is produced only when generation set bComplete; its second argument
            ' follows the RGF checkbox.
            If (bComplete) Then
                If (chkFRDRGF.Checked) Then
                    CReport("LSWII", True)
                Else : CReport("LSWII", False)
                End If
            End If

            Me.Cursor = Cursors.Default
        End If

    End Sub
#End Region

#Region "Write XML to DataSet"
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Writes into row 0 of the Application and applicant tables, so both tables must already
        ' hold a row before this is called.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Only the exact text "Not Submitted" gives "false"; any other value, including an empty
        ' string, gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        ' Boolean properties are written as the lowercase strings "true" and "false", not as
        ' Boolean values.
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
        ' PAN takes precedence over Form 60/61, which takes precedence over NRI. If none applies,
        ' the column keeps whatever it already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        Else
            If IsForm60 = True Then
                dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
            ElseIf ChkNRI.Checked = True Then
                dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
            End If
        End If
        ' Commits the edits so the applicant rows no longer show as modified.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' ProductID 0 overwrites the existing first products row and uses the fixed product name.
        ' Any other ID appends a new row keyed by products_Id with Application_Id 0 and uses
        ' StrProductName.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = "LifeStage Wealth II"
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
            dt.Tables("products").Rows(0)("productTerm") = cmbTerm.Text
            ' For example, Age 30 and term "15" give 45. Integer.Parse throws if the term text is
            ' not a whole number.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            Dim dr As DataRow
            dr = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = ""
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = txtPODModalPremium.Text
            dr("totalPremiumWOXRT") = txtPODModalPremium.Text
            dr("totalPremiumXRT") = txtPODModalPremium.Text
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dr("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = cmbTerm.Text
            ' Maturity age is entry age plus the selected term, as in the branch above.
            dr("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
            dr("productVestingAge") = ""
            dr("modalPremium") = txtPODModalPremium.Text
            dr("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(dr)
        End If

        dt.Tables("products").AcceptChanges()

        ' The waiver rider is written only when its checkbox is ticked. Its sum assured, maturity
        ' age and vesting age are always 0.
        If Me.chkFRDRider3.Checked = True Then
            ' The flag is shared through Product. The first rider written fills the existing row 0
            ' and sets the flag. Later calls, such as another product's rider, append new rows
            ' instead. Nothing in this method clears the flag.
            If Product.blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0)("products_Id") = ProductID
                dt.Tables("riders").Rows(0)("riderCode") = "WOPCI"
                dt.Tables("riders").Rows(0)("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER"
                dt.Tables("riders").Rows(0)("riderSumAssured") = 0
                dt.Tables("riders").Rows(0)("riderTerm") = Me.txtFRDRiderTerm3.Text
                dt.Tables("riders").Rows(0)("riderMaturityAge") = 0
                dt.Tables("riders").Rows(0)("riderVestingAge") = 0
                Product.blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim dr As DataRow
                dr = dt.Tables("riders").NewRow
                dr("products_Id") = ProductID
                dr("riderCode") = "WOPCI"
                dr("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER"
                dr("riderSumAssured") = 0
                dr("riderTerm") = txtFRDRiderTerm3.Text
                dr("riderMaturityAge") = 0
                dr("riderVestingAge") = 0
                dt.Tables("riders").Rows.Add(dr)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

        ' Products are committed a second time after the rider rows have been written.
        dt.Tables("products").AcceptChanges()

    End Sub

#End Region
End Class
