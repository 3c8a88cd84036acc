' Collects the illustration inputs from the form's premium, term, rider and fund-split fields into
' the _SKUL and _LFTS fields, then builds the illustration from them. The order is fixed: the
' product is added to the combo, inputs are parsed, the result array is sized, the SKULRP table is
' cleared, and then scenarios 0 and 1 are generated.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class SmartkidNewULRP
    Inherits Product
#Region "Member Variables"
    'Variables declared as per Source Variables in Life Benefit Document 


#Region "Declaration of EBI Variables"

    'Variables declared as per Source Variables in EBI 
    Dim dMaxPercent_SKUL, dBalPercent_SKUL, dProPercent_SKUL, dPrePercent_SKUL, _
        dMultPercent_LFTS, dRichPercent_LFTS, dFBalPercent_LFTS As Double
#End Region

#Region "Variables for PDF"

#End Region

    'Database object

    'String Array used by Stored procedures

#End Region

#Region " Windows Form Designer generated code "
#End Region

    Public Overrides Sub InsertProdToCombo()
        ' Integer.Parse accepts only whole-number text, so a decimal premium such as "1500.50"
        ' throws here.
        InsertIntoCombo(StrProductName, Integer.Parse(Me.txtPODTotalFirstPremium.Text), Me.cmbPODPaymentMode.Text, Integer.Parse(Me.txtPODModalPremium.Text))
    End Sub

    Public Overrides Sub EBI_Generate()
        'Writing Code for EBI Generation

        'Function created to insert data to the combo box
        InsertProdToCombo()

        'Assignment of variables as per source variables from EBI
        sName_SKUL = FirstName & " " & LastName
        iAge_SKUL = Age
        iTerm_SKUL = Integer.Parse(cmbPODTermOfIllustration.Text)
        dDeathBenefit_SKUL = Integer.Parse(txtPODSumAssured.Text)
        ' A rider's sum assured is read only when its box is ticked; otherwise it is 0.
        If chkFRDRider1.Checked Then
            dADBRSA_SKUL = Integer.Parse(txtFRDRiderSA1.Text)
        Else
            dADBRSA_SKUL = 0
        End If
        ' These two rider amounts are always 0, matching bCIR_SKUL and bMSAR_SKUL being False
        ' below.
        dMSARSA_SKUL = 0
        dCIRSA_SKUL = 0
        If chkFRDRider2.Checked Then
            dIBR_SKUL = Integer.Parse(txtFRDRiderSA2.Text)

        Else
            dIBR_SKUL = 0
        End If
        If chkFRDRider3.Checked Then
            dWOPSA_SKUL = Integer.Parse(txtFRDRiderSA3.Text)
        Else
            dWOPSA_SKUL = 0
        End If
        dPremiumAmount_SKUL = Integer.Parse(txtPODAnnualPremium.Text)
        ' Fund splits are entered as whole percents, and "/" gives a Double, so "40" becomes 0.4,
        ' not 0.
        dMaxPercent_SKUL = Integer.Parse(txtFRDGrowth.Text) / 100
        dBalPercent_SKUL = Integer.Parse(txtFRDBalance.Text) / 100
        dProPercent_SKUL = Integer.Parse(txtFRDProtecter.Text) / 100
        dPrePercent_SKUL = Integer.Parse(txtFRDPreserver.Text) / 100
        dMultPercent_LFTS = Integer.Parse(txtFRDMultiplier.Text) / 100
        dRichPercent_LFTS = Integer.Parse(txtFRDRICH.Text) / 100
        dFBalPercent_LFTS = Integer.Parse(txtFRDFlexiBal.Text) / 100
        bADBR_SKUL = chkFRDRider1.Checked
        bCIR_SKUL = False
        bMSAR_SKUL = False
        bIBR_SKUL = chkFRDRider2.Checked
        bWOP_SKUL = chkFRDRider3.Checked

        ' Any gender text other than "male" in any case, including an empty string, gives 2.
        If UCase(Gender) = "MALE" Then
            iGender_SKUL = 1
        Else
            iGender_SKUL = 2
        End If

        ' Bounds are inclusive, so a 10-year term gives 11 by 31 cells, with earlier contents
        ' discarded.
        ReDim dEBIof10_SKUL(iTerm_SKUL, 30)

        'SQL statement to empty database table
        sarrdbsql(0) = "Delete * from SKULRP"
        ' Clearing the table first keeps rows from an earlier run out of these results.
        objDB.ExecuteNonSql(sarrdbsql)

        bComplete = True

        If bComplete Then
            EBI_Generate_Scenario_SKUL(0)
        End If
        ' Scenario 1 runs only if bComplete is still True after scenario 0.
        If bComplete Then
            EBI_Generate_Scenario_SKUL(1)
        End If

    End Sub
End Class
