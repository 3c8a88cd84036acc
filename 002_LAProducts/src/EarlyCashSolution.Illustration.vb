' Builds and opens a benefit illustration for this product. EBI_Generate reads the form's inputs
' into a TradInputParameter, copies the empty table layout from create_dataSet into the shared ds
' field, and writes one EBIResponse header row. It then calls generateEBI_CashAdvantage for two
' term and payment-term pairs, chosen by the cash start year. The filled DataSet goes to
' CreatePDF, and the string that call returns is opened with Process.Start.
Imports System.Data.OleDb
Imports System.Math
Imports System.Threading.Thread
Imports System.Convert
Partial Public Class EarlyCashSolution
    Inherits LAProducts.Product
#Region " Windows Form Designer generated code "

#End Region

    Public Overrides Sub EBI_Generate()
        Dim InputParameter As New TradInputParameter
        Dim ebi As New EBIParameters
        ds = New DataSet
        ' Clone copies the tables and columns but no rows, so each run starts empty and the header
        ' row added below is always Rows(0).
        ds = create_dataSet.Clone
        Dim drEBIResponse As DataRow
        InputParameter.SAOption = ToDouble(cmbSAMult.Text)
        InputParameter.Age = Age
        InputParameter.PremiumPaymentFrequencyDesc = Me.cmbPODPaymentMode.Text.ToUpper
        InputParameter.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        InputParameter.DeathBenefit = ToDouble(txtSumAssured.Text)
        InputParameter.FirstName = FirstName
        InputParameter.LastName = LastName
        InputParameter.Gender = Gender
        InputParameter.cashStartYear = ToDouble(cmbCashStartYear.Text)
        Dim BonusFactor As Double
        ' Frequency 1 gives a factor of 1, frequency 2 gives 1.025, and any other value gives
        ' 1.045.
        If Me.intPremiumFrequency = 1 Then
            BonusFactor = 1
        ElseIf Me.intPremiumFrequency = 2 Then
            BonusFactor = 1.025
        Else
            BonusFactor = 1.045
        End If
        drEBIResponse = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(drEBIResponse)
        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = InputParameter.FirstName
            .Rows(0).Item("LastName") = InputParameter.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("ChildAge") = childAge
            .Rows(0).Item("PremiumPaymentMode") = InputParameter.PremiumPaymentFrequencyDesc
            .Rows(0).Item("Gender") = Gender
            ' PPT2 = 10 and Term_2 = 20 are fixed because the second scenario call below always
            ' uses the pair (10, 20), whatever the cash start year.
            .Rows(0).Item("PPT2") = 10
            .Rows(0).Item("PolicyTerm") = InputParameter.Term
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            .Rows(0).Item("Term_2") = 20
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With

        ' A start year of 6 gives a first scenario with a 5-year payment term and a 15-year term;
        ' a start year of 8 gives 7 and 17. In both cases the term is the payment term plus 10.
        ' Any other value sets no Term_1 or PPT1 and runs no scenario, but a PDF is still made.
        If InputParameter.cashStartYear = 6 Then

            With ds.Tables("EBIResponse")
                .Rows(0).Item("Term_1") = 15
                .Rows(0).Item("PPT1") = 5
            End With
            generateEBI_CashAdvantage(InputParameter, 5, 15)

            generateEBI_CashAdvantage(InputParameter, 10, 20)
        ElseIf InputParameter.cashStartYear = 8 Then

            With ds.Tables("EBIResponse")
                .Rows(0).Item("Term_1") = 17
                .Rows(0).Item("PPT1") = 7
            End With
            generateEBI_CashAdvantage(InputParameter, 7, 17)

            generateEBI_CashAdvantage(InputParameter, 10, 20)
        End If
        ' AcceptChanges marks every added or edited row as unchanged before the set is handed to
        ' CreatePDF.
        ds.AcceptChanges()
        Me.Cursor = Cursors.WaitCursor
        ' Process.Start passes the string returned by CreatePDF to the shell, which opens it with
        ' the default handler for that path.
        Dim msg As String = CreatePDF(ds)
        Diagnostics.Process.Start(msg)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills: one entry per table, its
    ''' columns after the colon. Columns hold the values as written (type Object).
    ''' </summary>
    Function create_dataSet() As DataSet
        ' The same figures appear twice, once with the suffix _1 and once with _2, matching the
        ' two term and payment-term pairs recorded in EBIResponse as Term_1/PPT1 and Term_2/PPT2.
        Return SaveProductRows.EbiTables( _
            "EBIResponse:FirstName,LastName,DateOfBirth,ChildAge,PremiumPaymentMode,Gender,PPT2,PolicyTerm," & _
            "MaritalStatus,Age,Staff,AgeProof,Term_2,ErrorCode,ErrorMessage,Term_1,PPT1", _
            "BenefitDetails:PremiumPaymentTerm,AnnualPremium_1,SumAssured_1,AnnualisedGuaranteedCashBenefit_1," & _
            "MonthlyGuaranteedCashBenefit_1,GuaranteedMaturityBenefit_1,GuaranteedSurrenderValue_1," & _
            "Est_acc_reversionary6_1,Est_acc_reversionary10_1,Est_terminal6_1,Est_terminal10_1," & _
            "Est_death_benefit6_1,Est_death_benefit10_1,Non_Guaranteed_Surrender6_1," & _
            "Non_Guaranteed_Surrender10_1,TotalGCB_1,Est_acc_rev6_1,Est_acc_rev10_1,Terminal_bonus6_1," & _
            "Terminal_bonus10_1,ModalPremium_1,ServiceTax_1,ServiceTax2_1,EduCess_1,EduCess2_1," & _
            "PremiumInstallment_1,PremiumInstallment2_1,EstimatedTotalMaturityBenefit10_1," & _
            "EstimatedTotalMaturityBenefit6_1,PolicyYear,Age,AnnualPremium_2,SumAssured_2," & _
            "AnnualisedGuaranteedCashBenefit_2,MonthlyGuaranteedCashBenefit_2," & _
            "GuaranteedMaturityBenefit_2,GuaranteedSurrenderValue_2,Est_acc_reversionary6_2," & _
            "Est_acc_reversionary10_2,Est_terminal6_2,Est_terminal10_2,Est_death_benefit6_2," & _
            "Est_death_benefit10_2,Non_Guaranteed_Surrender6_2,Non_Guaranteed_Surrender10_2,TotalGCB_2," & _
            "Est_acc_rev6_2,Est_acc_rev10_2,Terminal_bonus6_2,Terminal_bonus10_2,ModalPremium_2," & _
            "ServiceTax_2,ServiceTax2_2,EduCess_2,EduCess2_2,PremiumInstallment_2,PremiumInstallment2_2," & _
            "EstimatedTotalMaturityBenefit10_2,EstimatedTotalMaturityBenefit6_2")
    End Function
End Class
