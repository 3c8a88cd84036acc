' Builds a benefit illustration for the SmartkidNewULSP product from the entry form. EBI_Generate
' adds the product to the combo, then copies the form's text boxes and rider checkboxes into
' shared _SKSP and _LFTS variables. It sizes the result array by term and runs scenarios 0 and 1
' through EBI_Generate_Scenario_SKSP. GetValueFromSustainabilityMatrix reads one cell of
' SKSP_SustainabilityMatrix by age and column.
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class SmartkidNewULSP
    Inherits Product
#Region "Declarations"

#End Region

    Overrides Sub InsertProdToCombo()
        ' Integer.Parse throws on empty or non-numeric text, so both premium boxes must hold whole
        ' numbers before this runs.
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), "Yearly", Integer.Parse(txtPODSinglePremium.Text))
    End Sub
    Overrides Sub EBI_Generate()
        InsertProdToCombo()
        sName_SKSP = FirstName & " " & LastName
        iAge_SKSP = Age
        iTerm_SKSP = Integer.Parse(txtPODTermOfIllustration.Text)
        dDeathBenefit_SKSP = Integer.Parse(txtPODSumAssured.Text)

        If chkFRDRider1.Checked = True Then
            dADBRSA_SKSP = Integer.Parse(txtFRDRiderSA1.Text)
        Else
            dADBRSA_SKSP = 0
        End If
        dMSARSA_SKSP = 0
        dCIRSA_SKSP = 0
        dWOPRTerm_SKSP = 0
        If chkFRDRider2.Checked = True Then
            dIBR_SKSP = Integer.Parse(txtFRDRiderSA2.Text)
        Else
            dIBR_SKSP = 0
        End If

        dPremiumAmount_SKSP = Integer.Parse(txtPODSinglePremium.Text)
        ' The / operator gives a Double, so a fund entry of 25 becomes 0.25.
        dMaxPercent_SKSP = Integer.Parse(txtFRDGrowth.Text) / 100
        dBalPercent_SKSP = Integer.Parse(txtFRDBalance.Text) / 100
        dProPercent_SKSP = Integer.Parse(txtFRDProtecter.Text) / 100
        dPrePercent_SKSP = Integer.Parse(txtFRDPreserver.Text) / 100
        dMultPercent_LFTS = Integer.Parse(txtFRDMultiplier.Text) / 100
        dRichPercent_LFTS = Integer.Parse(txtFRDRICH.Text) / 100
        dFBalPercent_LFTS = Integer.Parse(txtFRDFlexiBal.Text) / 100

        bIsLifeTime_SKSP = False
        bADBR_SKSP = chkFRDRider1.Checked
        bCIR_SKSP = False
        bMSAR_SKSP = False
        bIBR_SKSP = chkFRDRider2.Checked
        bWOP_SKSP = False

        ' UCase makes the test ignore case, so any value other than male, including an empty one,
        ' gives code 2.
        If UCase(Gender) = "MALE" Then
            iGender_SKSP = 1
        Else
            iGender_SKSP = 2
        End If

        ' Upper bounds are inclusive here, so the array holds rows 0 to the term and columns 0 to
        ' 30, and earlier results are dropped.
        ReDim dEBIof10_SKSP(iTerm_SKSP, 30)
        EBI_Generate_Scenario_SKSP(0)
        EBI_Generate_Scenario_SKSP(1)
        ' The SKULSP table is emptied between the first and second pair of scenario runs.
        sarrdbsql(0) = "Delete * from SKULSP"
        objDB.ExecuteNonSql(sarrdbsql)
        bComplete = True

        If bComplete = True Then EBI_Generate_Scenario_SKSP(0)
        If bComplete = True Then EBI_Generate_Scenario_SKSP(1)

    End Sub


    'For Sustanability only 
    '***************************************************************************
    Function GetValueFromSustainabilityMatrix(ByVal iage As Integer, ByVal icol As Integer) As Double
        Dim ebip As New EBIParameters
        Dim r As Double
        ' The column is passed before the age in this lookup call.
        r = ebip.getValueLookUp("SKSP_SustainabilityMatrix", icol, iage)

        Return r
    End Function
    '***************************************************************************
End Class
