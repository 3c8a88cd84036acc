' Fills the product form from a saved application's database row and builds the input for a
' benefit illustration. LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS for one application number
' into combo boxes, text boxes and class fields. EBI_Generate turns the form's payment mode and
' values into frequency codes, _GSIP fields and a TradInputParameter. It then empties the GSIP
' table and calls GenerateEBI_GSIP. GetAnnualPremium gives the premium due in a single month for a
' given frequency string.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Public Class GSIPLakhpati
    Inherits Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim conApp As New OleDbConnection
        Dim cmdApp As New OleDbCommand
        conApp.ConnectionString = ConnectionString
        Dim appReader As OleDbDataReader = Nothing
        Try
        conApp.Open()

        cmdApp.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A null application number is sent as an empty string; OleDb binds parameters by position
        ' to the "?", so the name given here is only a label.
        cmdApp.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdApp.Connection = conApp
        appReader = cmdApp.ExecuteReader
        ' When several rows match, the last row's values are the ones left on the form; when none
        ' match, the controls keep their current values.
        While appReader.Read
            cmbPODPaymentMode.SelectedIndex = GetComboText(appReader("MODEOFPAYMENT"), CType(cmbPODPaymentMode, ComboBox))
            ' The ECS city list and its label are shown only for the Monthly-ECS mode and hidden
            ' for every other mode.
            If (appReader("MODEOFPAYMENT") = "Monthly-ECS") Then
                cmbPODECSCity.SelectedIndex = GetComboText(appReader("ECSCITY_UI"), CType(cmbPODECSCity, ComboBox))
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = appReader("BASEPLANSUMASSURED")
            txtPODTerm.Text = appReader("PRODUCTTERM")
            txtFRDRiderSumAssured1.Text = appReader("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = appReader("T_COVERAGETERM")
            ' The rider coverage age is the life's age plus the rider term, e.g. age 30 and a term
            ' of 20 give 50.
            txtFRDRiderCoverageAge1.Text = Age + appReader("T_COVERAGETERM")
            AppNo = appReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(appReader("ADDRESS_PROOF").ToString, CType(cmbLAAddressProof, ComboBox))
            cmbLAIdentityProof.SelectedIndex = GetComboText(appReader("IDENTITY_PROOF").ToString, CType(cmbLAIdentityProof, ComboBox))
            cmbLAIncomeProof.SelectedIndex = GetComboText(appReader("INCOME_PROOF").ToString, CType(cmbLAIncomeProof, ComboBox))
            MicrCode = appReader("MICR_CODE")
            PinCode = appReader("PIN_CODE")
            TotalFPD = appReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(appReader("MODEOFPAYMENTFPD"), CType(cmbLAPayModeFPD, ComboBox))
            ' Each flag is True only when the column text is exactly "Submitted"; any other text
            ' or a null gives False.
            IsSignedBI = IIf(appReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(appReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(appReader("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
            ' The reader is closed before the command and connection, even when a read or a
            ' conversion throws partway through.
            If appReader IsNot Nothing Then appReader.Close()
            cmdApp.Dispose()
            conApp.Close()
        End Try
    End Sub

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        Dim ObjParameters As TradInputParameter = New TradInputParameter
        ' Yearly maps to 1, Half-Yearly to 2 and the four listed monthly modes to 3; any other
        ' text, such as Monthly-ECS, falls through to 4.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency_GSIP = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency_GSIP = 2
        ElseIf (cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" _
                Or cmbPODPaymentMode.Text = "Monthly-PDC") Then
            iPremFrequency_GSIP = 3
        Else
            iPremFrequency_GSIP = 4
        End If
        sName_GSIP = FirstName & " " & LastName
        iage_GSIP = Age
        ' These parses throw on non-integer text, and they run before the GSIP table is cleared,
        ' so bad input leaves that table as it was.
        iTerm_GSIP = Integer.Parse(txtPODTerm.Text)
        iPPT_GSIP = Integer.Parse(cmbPODPPT.Text)
        dDeathBenefit_GSIP = Integer.Parse(txtPODSumAssured.Text)

        ' Rider sums assured are set to zero and the rider flags to False, so this run illustrates
        ' only the base plan.
        dADBRSA_GSIP = 0
        dABRSA_GSIP = 0
        dCIRSA_GSIP = 0


        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble

        ' The base, modal and annual premium fields all take the same dSNPPremDouble value.
        dBasePre_GSIP = dSNPPremDouble
        dADBRPre_GSIP = dADBRPremDouble
        dABRPre_GSIP = dABRPremDouble
        dCIRPre_GSIP = dCIRPremDouble
        dPremiumAmount_GSIP = dSNPPremDouble
        dAnnualpre_GSIP = dSNPPremDouble
        bIsLifeTime_GSIP = False
        bADBR_GSIP = False
        bCIR_GSIP = False

        If Gender.toupper = "MALE" Then
            iGender_GSIP = 1
        Else
            iGender_GSIP = 2
        End If
        sGender_GSIP = Gender

        ' The GSIP table is emptied first so that it holds only rows from this run.
        strSQL(0) = "Delete * from GSIP"
        objDB.ExecuteNonSql(strSQL)

        ObjParameters.Term = iTerm_GSIP
        ObjParameters.Age = Age
        ObjParameters.PremiumPaymentTerm = iPPT_GSIP
        ' The frequency description is upper-cased, the same form that GetAnnualPremium compares
        ' against.
        ObjParameters.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        ObjParameters.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        ObjParameters.DeathBenefit = dDeathBenefit_GSIP
        ObjParameters.FirstName = FirstName
        ObjParameters.LastName = LastName
        ObjParameters.Gender = Gender
        ObjParameters.GenderID = iGender_GSIP
        GenerateEBI_GSIP(ObjParameters)
    End Sub

    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, _
                                      ByVal intYear As Integer, _
                                      ByVal intMonth As Integer, _
                                      ByVal intPPT As Integer, _
                                      ByVal dblModalPremium As Double) As Double

        'Returns the premium due in the given month for BTL Illustrations


        If (intYear > intPPT) Then
            ' No premium is due in any year after the premium paying term.
            Return 0
        End If

        ' Yearly premiums fall in months 1, 13, 25 and so on, e.g. month 13 gives 13 Mod 12 = 1
        ' and is due, while month 12 is not; this test and the half-yearly one are case-sensitive.
        If ((strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1) Then
            Return (dblModalPremium)
        End If

        ' Half-yearly premiums fall in months 1, 7, 13 and so on.
        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return (dblModalPremium)
        End If

        ' Any mode beginning with MONTHLY, in any case, pays the modal premium every month.
        If strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return (dblModalPremium)
        End If

        ' Unknown frequencies, and months that are not due, return zero.
        Return (0)

    End Function

End Class
