' Keeps a form's annuity option controls consistent with the applicant's marital status and chosen
' annuity type, and writes applicant and product values into a DataSet. MaritalChange sets
' enablement from the marital status and picks a default option when none is checked. The three
' CheckedChanged handlers all call AnnuityChange, which enables the spouse-age and guarantee
' controls from whichever options are checked. WriteApplicantData fills row 0 of the Application
' and applicant tables. WriteProductData fills row 0 of products when ProductID is 0, or appends a
' new row otherwise. Both writers call AcceptChanges.
Imports LAProducts.Common

Partial Public Class LifeStageRPPension
    Inherits Product


    ''' <summary>
    ''' The UCase comparisons make the status check case-insensitive, so "Married" and "married"
    ''' both count as married.
    ''' </summary>
    Public Overrides Sub MaritalChange()

        ' Unchecking a joint option raises its CheckedChanged handler, which runs AnnuityChange
        ' before the rest of this method. When the status is not married, the options are cleared
        ' first so a joint annuity cannot stay selected once the status is no longer married.
        If UCase(MaritalStatus) <> "MARRIED" Then
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
        End If

        ' The joint options and the spouse-age controls are switched off for every status first.
        ' Only the married branch below turns them back on, so no other status can leave them
        ' enabled.
        optFRDAnnuityJointWRPP.Enabled = False
        optFRDAnnuityJointWoRPP.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False


        If UCase(MaritalStatus) = "MARRIED" Then

            optFRDAnnuityJointWRPP.Enabled = True
            optFRDAnnuityJointWoRPP.Enabled = True

            ' For a married applicant, spouse age is enabled only when a joint option is already
            ' checked. This is the same rule AnnuityChange applies.
            If optFRDAnnuityJointWoRPP.Checked = True Or optFRDAnnuityJointWRPP.Checked = True Then
                cmbFRDSpouseAge.Enabled = True
                lblFRDSpouseAge.Enabled = True

            End If
        End If


        ' If no option is checked, for example after the joint options were cleared for a single
        ' applicant, LifeWRPP is checked. At least one of the five options is therefore checked
        ' when this method returns.
        If optFRDAnnuityLifeWRPP.Checked = False And _
        optFRDAnnuityLifeWoRPP.Checked = False And _
        optFRDAnnuityJointWRPP.Checked = False And _
        optFRDAnnuityJointWoRPP.Checked = False And _
        optFRDAnnuityLifeGuarented.Checked = False Then

            optFRDAnnuityLifeWRPP.Checked = True

        End If


    End Sub

    ''' <summary>
    ''' The three controls are reset to disabled and then enabled from the current Checked states
    ''' alone. Calling it again with the same states gives the same result. Example: with JointWoRPP
    ''' checked, the spouse-age combo and label are enabled and the guarantee combo stays disabled.
    ''' </summary>
    Private Sub AnnuityChange()

        cmbFRDAnnuityLifeGuarented.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False

        If optFRDAnnuityJointWRPP.Checked = True Or optFRDAnnuityJointWoRPP.Checked = True Then

            cmbFRDSpouseAge.Enabled = True
            lblFRDSpouseAge.Enabled = True


        End If

        If optFRDAnnuityLifeGuarented.Checked = True Then

            cmbFRDAnnuityLifeGuarented.Enabled = True


        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged is raised on unchecking as well as checking. Unchecking a joint option
    ''' therefore also reruns AnnuityChange, which leaves spouse age disabled unless the other joint
    ''' option is checked.
    ''' </summary>
    Private Sub optFRDAnnuityJointWRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWRPP.CheckedChanged

        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityJointWoRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWoRPP.CheckedChanged

        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityLifeGuarented_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeGuarented.CheckedChanged
        AnnuityChange()


    End Sub

    ''' <summary>
    ''' Writes into Rows(0) of the Application and applicant tables, which must already exist, or
    ''' the indexing throws.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof

        ' Age is stored both as ageAtEntry here and as currentAge further down.
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' The flag is the text "false" only when the description equals "Not Submitted". Any other
        ' description gives "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString


        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString


        ' Boolean properties are stored as the lowercase strings "true" and "false", like the
        ' proof flags above.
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

        'added on 30th aug 05
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' AcceptChanges marks the row Unchanged, so GetChanges or an adapter Update will not
        ' report these writes as modifications.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' A ProductID of 0 overwrites the existing first products row. Any other ID appends a new row
    ''' tagged with that ID. ComboSeqNo defaults to 1.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode

            'added on 30 aug 05
            dt.Tables("products").Rows(0)("productName") = StrProductName

            dt.Tables("products").Rows(0)("productSubName") = "ZDB"

            dt.Tables("products").Rows(0)("basePlanSumAssured") = 0

            ' The single modal premium text box supplies basePremium, both totalPremium columns
            ' and modalPremium.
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


            dt.Tables("products").Rows(0)("productTerm") = txtPODTermOfIllustration.Text
            ' Integer.Parse throws if the term text is not a whole number. Example: Age 35 with a
            ' term of "20" gives a maturity age of 55.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
            ' The vesting age equals the maturity age, on the first row and on appended rows.
            dt.Tables("products").Rows(0)("productVestingAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)

            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else


            ' NewRow takes the products table schema but is not part of the table until Rows.Add
            ' below. Application_Id is set to 0 and products_Id to ProductID.
            Dim drow As DataRow
            drow = dt.Tables("products").NewRow

            drow("Application_Id") = 0
            drow("products_Id") = ProductID
            drow("productCode") = strProductCode

            'added on 30 aug 05
            drow("productName") = StrProductName
            drow("productSubName") = "ZDB"

            drow("basePlanSumAssured") = 0

            drow("basePremium") = txtPODModalPremium.Text

            drow("totalPremiumWOXRT") = txtPODModalPremium.Text
            drow("totalPremiumXRT") = txtPODModalPremium.Text

            drow("modeOfPayment") = cmbPODPaymentMode.Text
            drow("modeOfPaymentFPD") = PayModeFPD

            drow("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            drow("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            drow("collectedProductFPD") = TotalFPD
            drow("singlePremium") = ""

            drow("comboSeqNo") = ComboSeqNo
            drow("productTerm") = txtPODTermOfIllustration.Text
            drow("productMaturityAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)
            drow("productVestingAge") = Age + Integer.Parse(txtPODTermOfIllustration.Text)

            drow("modalPremium") = txtPODModalPremium.Text
            drow("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            ' The row is added only after every column has been set.
            dt.Tables("products").Rows.Add(drow)

        End If
        ' Runs on both paths, so either the updated row 0 or the appended row is marked Unchanged.
        dt.Tables("products").AcceptChanges()


    End Sub


End Class
