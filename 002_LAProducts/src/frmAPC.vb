' Builds a premium payment schedule for one life-insurance illustration and shows it as a report.
' On load, the form fills the sales-channel, product and date lists from the database and a flag.
' When Generate is clicked, input_validation runs first. Create_table then makes fresh DataTables,
' and the APC table is emptied. Next, one row per instalment is computed and inserted for the base
' plan and for each ticked rider. A final update writes the rounded base-plan total into every APC
' row before the report form opens. The channel and option handlers preset the instalment count
' and amount, and the TextChanged and Validated handlers keep the total box equal to base premium
' plus extra premium.
Imports System.Data.OleDb
Public Class frmAPC
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Database file path, read once when the form is constructed and used by frmAPC_Load to build
    ''' the Jet connection string.
    ''' </summary>
    Dim STR_OleDbCon As String = dbUtility.getDbPath
    ''' <summary>
    ''' Connection, command and reader used only while frmAPC_Load fills the product list. All three
    ''' are opened and closed within that method.
    ''' </summary>
    Dim cnLAData As New OleDbConnection
    Dim cmdLoadProduct As New OleDbCommand
    Dim drProduct As OleDbDataReader
    ''' <summary>
    ''' Per-plan rate constants. The calculations in btnGenerateEBI_Click read Tax_rate, Tax_rateXRT
    ''' and Tax_rateRider instead of these values.
    ''' </summary>
    Dim WL As Double = 0.01545 'Whole life.
    Private GSIP As Double = 0.01545 ' Guaranteed Savings Insurance Plan.
    Private SNP As Double = 0.01545 'Satyam Nivesh Plan.
    Private CB As Double = 0.01545 'Champion Builder.
    Private SKRP As Double = 0.01545 ' Saral Aakardha Rog Parivar.
    Private ADBR As Double = 0.1236 ' - Accident and Disability Benefit Rider.
    Private CIR As Double = 0.1236 'Critical Illness Rider
    Private IBR As Double = 0.1236 ' Income benefit rider. 
    Private ABR As Double = 0.1236 'Accident Benefit Rider
    ''' <summary>
    ''' The three rates used in the schedule are reassigned at the start of every Generate click, so
    ''' a value changed between clicks is overwritten.
    ''' </summary>
    Dim Tax_rate As Double        'ULIP and Single Premium (Investment Plans) - Base premium
    Dim Tax_rateXRT As Double    'ULIP and Single Premium (Investment Plans) - Extra Premium 
    Dim Tax_rateRider As Double    'All riders   
    ''' <summary>
    ''' Annual discount rate. Instalment n (counting from 1) is discounted by the factor 1 -
    ''' 1/(1.07^n), and the rate is stored in APC as 7 after multiplying by 100.
    ''' </summary>
    Dim Discount_rate As Double = 0.07
    ''' <summary>
    ''' Rebuilt by Create_table on each Generate click. The five tables are added to Ds only after
    ''' all their rows have been filled.
    ''' </summary>
    Dim Ds As DataSet
    ''' <summary>
    ''' One table for the base plan and one for each rider. Row index i always equals the instalment
    ''' number minus one, because each table starts empty.
    ''' </summary>
    Dim dt_ProdData, dt_IDBRData, dt_CIRData, dt_IBRData, dt_ABRData As DataTable
    ''' <summary>
    ''' Every statement in this form goes through objDB.ExecuteNonSql, which receives the whole
    ''' strSQL array.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' Each statement is built in element 0 and passed as the array, so element 0 is reset before
    ''' every new statement.
    ''' </summary>
    Dim strSQL(1) As String

    ''' <summary>
    ''' Validates input and builds the schedule in this order: clear APC, base plan rows, ADBR, ABR,
    ''' IBR and CIR rider rows, total update, then the report. Each row is written to its DataTable
    ''' and inserted into APC in the same loop pass, so both copies hold the same figures.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Rates are set before validation, so they are in place even if validation fails and the
        ' click exits early.
        Tax_rate = 0.01545 'ULIP and Single Premium (Investment Plans) - Base premium
        Tax_rateXRT = 0.1236 'ULIP and Single Premium (Investment Plans) - Extra Premium 
        Tax_rateRider = 0.1236 'All riders  
        ' Any failed check ends the click before APC is cleared, so the previous schedule stays in
        ' the table.
        If input_validation() = False Then
            Exit Sub
        End If
        Dim STR_Policy_Number As String
        Dim i, YearNum, YearnumABR, YearnumAPB, YearnumCIR As Integer
        Dim TPremDue As Double
        Dim rpt As CRV
        Dim SalesChannel As String
        ' input_validation requires exactly one of the two numbers, so whichever box is filled
        ' becomes the policy identifier stored in every row.
        If txtPolicynumber.Text <> "" Then
            STR_Policy_Number = txtPolicynumber.Text
        Else
            STR_Policy_Number = txtAppnumber.Text
        End If
        ' Empties APC before each run, so the table only ever holds the schedule being generated
        ' now.
        strSQL(0) = "Delete * from APC"
        objDB.ExecuteNonSql(strSQL)
        TPremDue = 0
        SalesChannel = ""
        SalesChannel = cmbSalesChannel.Text
        ' Must run before the loops, which add rows to these tables and index them from 0.
        Create_table()
        Dim DueNumber As Integer
        Dim PolicyPremcount As Integer
        ' The loop below runs txtPolicyPrem times. For example, 6 gives DueNumber 0 to 5.
        ' Short.Parse throws for text above 32767.
        PolicyPremcount = Short.Parse(txtPolicyPrem.Text) - 1
        For DueNumber = 0 To PolicyPremcount
            ' A new empty row is appended and then addressed by DueNumber, which matches its index
            ' because the table was just created.
            dt_ProdData.Rows.Add(dt_ProdData.NewRow)
            dt_ProdData.Rows(DueNumber)("Slno") = (DueNumber + 1)
            dt_ProdData.Rows(DueNumber)("Applicable") = 1
            ' Each instalment falls on the chosen day and month, DueNumber years after the chosen
            ' year. A day that does not exist in that month or year, such as 31 with month 4,
            ' makes New Date throw.
            dt_ProdData.Rows(DueNumber)("Duedate") = New Date(Short.Parse(cmbPDYear.Text) + DueNumber, Integer.Parse(cmbPDMonth.Text), Integer.Parse(cmbPDDay.Text)).ToString("dd-MMM-yyyy")
            dt_ProdData.Rows(DueNumber)("BasePremium") = Double.Parse(txtPolicyIntallment.Text)
            ' Discount grows each year. With BasePremium 180000 at DueNumber 0: 1 - 1/1.07 ≈
            ' 0.065421, giving about 11775.70. At DueNumber 1: 1 - 1/1.1449 ≈ 0.126561, giving
            ' about 22781.00.
            dt_ProdData.Rows(DueNumber)("Discountamount") = Double.Parse(dt_ProdData.Rows(DueNumber)("BasePremium")) * (1 - 1 / ((1 + Discount_rate) ^ (DueNumber + 1)))
            ' Continuing the example, the first instalment's final amount is 180000 - 11775.70 =
            ' 168224.30. The cells are string columns, so each value is parsed back to Double
            ' before use.
            dt_ProdData.Rows(DueNumber)("Finalamount") = Double.Parse(dt_ProdData.Rows(DueNumber)("BasePremium")) - Double.Parse(dt_ProdData.Rows(DueNumber)("Discountamount"))
            dt_ProdData.Rows(DueNumber)("Taxrate") = Tax_rate
            ' Tax is charged on the undiscounted base premium, not on Finalamount. For example,
            ' 0.01545 × 180000 = 2781.
            dt_ProdData.Rows(DueNumber)("Taxamount") = Double.Parse(dt_ProdData.Rows(DueNumber)("Taxrate")) * Double.Parse(dt_ProdData.Rows(DueNumber)("BasePremium"))
            ' The extra premium is the same for every instalment and is discounted with the same
            ' yearly factor, but it is taxed at Tax_rateXRT.
            dt_ProdData.Rows(DueNumber)("XRTPremium") = Double.Parse(txtXRT.Text)
            dt_ProdData.Rows(DueNumber)("DiscountamountXRT") = Double.Parse(dt_ProdData.Rows(DueNumber)("XRTPremium")) * (1 - 1 / ((1 + Discount_rate) ^ (DueNumber + 1)))
            ' Subtracting two string cells relies on Visual Basic's implicit numeric conversion of
            ' the strings.
            dt_ProdData.Rows(DueNumber)("FinalamountXRT") = dt_ProdData.Rows(DueNumber)("XRTPremium") - dt_ProdData.Rows(DueNumber)("DiscountamountXRT")
            dt_ProdData.Rows(DueNumber)("TaxrateXRT") = Tax_rateXRT
            dt_ProdData.Rows(DueNumber)("TaxamountXRT") = Double.Parse(dt_ProdData.Rows(DueNumber)("TaxrateXRT")) * Double.Parse(dt_ProdData.Rows(DueNumber)("XRTPremium"))
            ' TotalPremium is the sum of the discounted base and extra amounts. TotalTAX adds both
            ' tax amounts, and Totalamount is their sum.
            dt_ProdData.Rows(DueNumber)("TotalPremium") = Double.Parse(dt_ProdData.Rows(DueNumber)("FinalamountXRT")) + dt_ProdData.Rows(DueNumber)("Finalamount")
            dt_ProdData.Rows(DueNumber)("TotalTAX") = Double.Parse(dt_ProdData.Rows(DueNumber)("TaxamountXRT")) + dt_ProdData.Rows(DueNumber)("Taxamount")
            dt_ProdData.Rows(DueNumber)("Totalamount") = Double.Parse(dt_ProdData.Rows(DueNumber)("TotalPremium")) + Double.Parse(dt_ProdData.Rows(DueNumber)("TotalTAX"))
            ' Only base-plan instalments build this running total. Rider amounts are never added
            ' to TPremDue.
            TPremDue = TPremDue + Double.Parse(dt_ProdData.Rows(DueNumber)("TotalPremium")) + Double.Parse(dt_ProdData.Rows(DueNumber)("TotalTAX"))

            ' Positional INSERT with no column list, so the order of values must match the APC
            ' table's column order exactly.
            strSQL(0) = ""
            strSQL(0) = "Insert into APC"
            ' Name and policy number have single quotes doubled so they stay inside the SQL string
            ' literals.
            strSQL(0) = strSQL(0) & " values(" & (DueNumber + 1) & ",'" & Replace(txtName.Text, "'", "''") & "','" & Replace(STR_Policy_Number, "'", "''") & "','"
            ' The second value is the row type: 0 for the base plan, 1 to 4 for the riders. Rates
            ' are stored as percentages, so 0.07 becomes 7, 0.01545 becomes 1.545 and 0.1236
            ' becomes 12.36.
            strSQL(0) = strSQL(0) & cmbProduct.Text & "',0," & Discount_rate * 100 & "," & Tax_rate * 100 & "," & Tax_rateXRT * 100 & "," & Tax_rateRider * 100 & ","
            strSQL(0) = strSQL(0) & (DueNumber + 1) & ",'" & dt_ProdData.Rows(DueNumber)("Duedate") & "'," & Double.Parse(txtPolicyIntallment.Text) & ","
            strSQL(0) = strSQL(0) & dt_ProdData.Rows(DueNumber)("Discountamount") & "," & dt_ProdData.Rows(DueNumber)("Taxamount") & "," & dt_ProdData.Rows(DueNumber)("XRTPremium") & ","
            ' Totalamount is stored as the row's amount, and the 0 after it fills the column that
            ' the final UPDATE later overwrites for all rows.
            strSQL(0) = strSQL(0) & dt_ProdData.Rows(DueNumber)("DiscountamountXRT") & "," & dt_ProdData.Rows(DueNumber)("TaxamountXRT") & "," & dt_ProdData.Rows(DueNumber)("Totalamount") & ",0,'" & SalesChannel & "')"
            objDB.ExecuteNonSql(strSQL)
        Next
        ' Rider block: same discount formula, its own instalment count and premium, tax at
        ' Tax_rateRider on the undiscounted premium, and no extra-premium part.
        If chkFRDRider2.Checked = True Then
            ' When the rider is ticked, input_validation has already rejected an empty or "0"
            ' count. The loop then runs count times from the same first due date as the base plan.
            YearNum = Short.Parse(txtNumberIntallment_ADBR.Text) - 1
            For i = 0 To YearNum
                dt_IDBRData.Rows.Add(dt_IDBRData.NewRow)
                dt_IDBRData.Rows(i)("Slno") = i + 1
                dt_IDBRData.Rows(i)("Applicable") = 1
                dt_IDBRData.Rows(i)("Duedate") = New Date(Short.Parse(cmbPDYear.Text) + i, Integer.Parse(cmbPDMonth.Text), Integer.Parse(cmbPDDay.Text)).ToString("dd-MMM-yyyy")
                dt_IDBRData.Rows(i)("BasePremium") = Double.Parse(txtPolicyIntallment_ADBR.Text)
                ' For example, a rider premium of 10000 at i = 0 gives a discount of about 654.21,
                ' a final amount of 9345.79, tax of 0.1236 × 10000 = 1236, and a total with tax of
                ' about 10581.79.
                dt_IDBRData.Rows(i)("Discountamount") = Double.Parse(dt_IDBRData.Rows(i)("BasePremium")) * (1 - 1 / ((1 + Discount_rate) ^ (i + 1)))
                dt_IDBRData.Rows(i)("Finalamount") = Double.Parse(dt_IDBRData.Rows(i)("BasePremium")) - Double.Parse(dt_IDBRData.Rows(i)("Discountamount"))
                dt_IDBRData.Rows(i)("Taxrate") = Tax_rateRider
                dt_IDBRData.Rows(i)("Taxamount") = Double.Parse(dt_IDBRData.Rows(i)("Taxrate")) * Double.Parse(dt_IDBRData.Rows(i)("BasePremium"))
                ' Riders keep one combined figure, and this is the value inserted as the row's
                ' total amount.
                dt_IDBRData.Rows(i)("FinalamountWithTax") = Double.Parse(dt_IDBRData.Rows(i)("Taxamount")) + (Double.Parse(dt_IDBRData.Rows(i)("Finalamount")))

                strSQL(0) = ""
                strSQL(0) = "Insert into APC"
                strSQL(0) = strSQL(0) & " values(" & (i + 1) & ", '" & Replace(txtName.Text, "'", "''") & "','" & Replace(STR_Policy_Number, "'", "''") & "','"
                ' The check box caption is stored as the product name, and the row type is 1. All
                ' four rates are still written, including the two not applied to rider rows.
                strSQL(0) = strSQL(0) & chkFRDRider2.Text & "',1," & Discount_rate * 100 & "," & Tax_rate * 100 & "," & Tax_rateXRT * 100 & "," & Tax_rateRider * 100 & ","
                strSQL(0) = strSQL(0) & (i + 1) & ",'" & dt_IDBRData.Rows(i)("Duedate") & "'," & Double.Parse(txtPolicyIntallment_ADBR.Text) & ","
                ' The three extra-premium columns are set to 0 because riders have no extra
                ' premium.
                strSQL(0) = strSQL(0) & dt_IDBRData.Rows(i)("Discountamount") & "," & dt_IDBRData.Rows(i)("Taxamount") & "," & 0 & ","
                strSQL(0) = strSQL(0) & 0 & "," & 0 & "," & dt_IDBRData.Rows(i)("FinalamountWithTax") & ",0,'" & SalesChannel & "')"
                objDB.ExecuteNonSql(strSQL)
            Next
        End If
        ' Same pattern as the block above, with row type 2 and its own count and premium boxes.
        If chkFRDRider5.Checked = True Then
            YearnumABR = Short.Parse(txtNumberIntallment_ABR.Text) - 1
            For i = 0 To YearnumABR
                dt_ABRData.Rows.Add(dt_ABRData.NewRow)
                dt_ABRData.Rows(i)("Slno") = i + 1
                dt_ABRData.Rows(i)("Applicable") = 1
                dt_ABRData.Rows(i)("Duedate") = New Date(Short.Parse(cmbPDYear.Text) + i, Integer.Parse(cmbPDMonth.Text), Integer.Parse(cmbPDDay.Text)).ToString("dd-MMM-yyyy")
                dt_ABRData.Rows(i)("BasePremium") = Double.Parse(txtPolicyIntallment_ABR.Text)
                dt_ABRData.Rows(i)("Discountamount") = Double.Parse(dt_ABRData.Rows(i)("BasePremium")) * (1 - 1 / ((1 + Discount_rate) ^ (i + 1)))
                dt_ABRData.Rows(i)("Finalamount") = Double.Parse(dt_ABRData.Rows(i)("BasePremium")) - Double.Parse(dt_ABRData.Rows(i)("Discountamount"))
                dt_ABRData.Rows(i)("Taxrate") = Tax_rateRider
                dt_ABRData.Rows(i)("Taxamount") = Double.Parse(dt_ABRData.Rows(i)("Taxrate")) * Double.Parse(dt_ABRData.Rows(i)("BasePremium"))
                dt_ABRData.Rows(i)("FinalamountWithTax") = Double.Parse(dt_ABRData.Rows(i)("Taxamount")) + Double.Parse(dt_ABRData.Rows(i)("Finalamount"))
                strSQL(0) = ""
                strSQL(0) = "Insert into APC"
                strSQL(0) = strSQL(0) & " values(" & (i + 1) & ", '" & Replace(txtName.Text, "'", "''") & "','" & Replace(STR_Policy_Number, "'", "''") & "','"
                strSQL(0) = strSQL(0) & chkFRDRider5.Text & "',2," & Discount_rate * 100 & "," & Tax_rate * 100 & "," & Tax_rateXRT * 100 & "," & Tax_rateRider * 100 & ","
                strSQL(0) = strSQL(0) & (i + 1) & ",'" & dt_ABRData.Rows(i)("Duedate") & "'," & Double.Parse(txtPolicyIntallment_ABR.Text) & ","
                strSQL(0) = strSQL(0) & dt_ABRData.Rows(i)("Discountamount") & "," & dt_ABRData.Rows(i)("Taxamount") & "," & 0 & ","
                strSQL(0) = strSQL(0) & 0 & "," & 0 & "," & dt_ABRData.Rows(i)("FinalamountWithTax") & ",0,'" & SalesChannel & "')"
                objDB.ExecuteNonSql(strSQL)
            Next
        End If
        ' Same pattern again, with row type 3.
        If chkFRDRider3.Checked = True Then
            YearnumAPB = Short.Parse(txtNumberIntallment_IBR.Text) - 1
            For i = 0 To YearnumAPB
                dt_IBRData.Rows.Add(dt_IBRData.NewRow)
                dt_IBRData.Rows(i)("Slno") = i + 1
                dt_IBRData.Rows(i)("Applicable") = 1
                dt_IBRData.Rows(i)("Duedate") = New Date(Short.Parse(cmbPDYear.Text) + i, Integer.Parse(cmbPDMonth.Text), Integer.Parse(cmbPDDay.Text)).ToString("dd-MMM-yyyy")
                dt_IBRData.Rows(i)("BasePremium") = Double.Parse(txtPolicyIntallment_IBR.Text)
                dt_IBRData.Rows(i)("Discountamount") = Double.Parse(dt_IBRData.Rows(i)("BasePremium")) * (1 - 1 / ((1 + Discount_rate) ^ (i + 1)))
                dt_IBRData.Rows(i)("Finalamount") = Double.Parse(dt_IBRData.Rows(i)("BasePremium")) - Double.Parse(dt_IBRData.Rows(i)("Discountamount"))
                dt_IBRData.Rows(i)("Taxrate") = Tax_rateRider
                dt_IBRData.Rows(i)("Taxamount") = Double.Parse(dt_IBRData.Rows(i)("Taxrate")) * Double.Parse(dt_IBRData.Rows(i)("BasePremium"))
                dt_IBRData.Rows(i)("FinalamountWithTax") = Double.Parse(dt_IBRData.Rows(i)("Taxamount")) + (Double.Parse(dt_IBRData.Rows(i)("Finalamount")))

                strSQL(0) = ""
                strSQL(0) = "Insert into APC"
                strSQL(0) = strSQL(0) & " values(" & (i + 1) & " ,'" & Replace(txtName.Text, "'", "''") & "','" & Replace(STR_Policy_Number, "'", "''") & "','"
                strSQL(0) = strSQL(0) & chkFRDRider3.Text & "',3," & Discount_rate * 100 & "," & Tax_rate * 100 & "," & Tax_rateXRT * 100 & "," & Tax_rateRider * 100 & ","
                strSQL(0) = strSQL(0) & (i + 1) & ",'" & dt_IBRData.Rows(i)("Duedate") & "'," & Double.Parse(txtPolicyIntallment_IBR.Text) & ","
                strSQL(0) = strSQL(0) & dt_IBRData.Rows(i)("Discountamount") & "," & dt_IBRData.Rows(i)("Taxamount") & "," & 0 & ","
                strSQL(0) = strSQL(0) & 0 & "," & 0 & "," & dt_IBRData.Rows(i)("FinalamountWithTax") & ",0,'" & SalesChannel & "')"
                objDB.ExecuteNonSql(strSQL)
            Next
        End If
        ' Same pattern again, with row type 4.
        If chkFRDRider4.Checked = True Then
            YearnumCIR = Short.Parse(txtNumberIntallment_CIr.Text) - 1
            For i = 0 To YearnumCIR
                dt_CIRData.Rows.Add(dt_CIRData.NewRow)
                dt_CIRData.Rows(i)("Slno") = i + 1
                dt_CIRData.Rows(i)("Applicable") = 1
                dt_CIRData.Rows(i)("Duedate") = New Date(Short.Parse(cmbPDYear.Text) + i, Integer.Parse(cmbPDMonth.Text), Integer.Parse(cmbPDDay.Text)).ToString("dd-MMM-yyyy")
                dt_CIRData.Rows(i)("BasePremium") = Double.Parse(txtPolicyIntallment_CIR.Text)
                dt_CIRData.Rows(i)("Discountamount") = Double.Parse(dt_CIRData.Rows(i)("BasePremium")) * (1 - 1 / ((1 + Discount_rate) ^ (i + 1)))
                dt_CIRData.Rows(i)("Finalamount") = Double.Parse(dt_CIRData.Rows(i)("BasePremium")) - Double.Parse(dt_CIRData.Rows(i)("Discountamount"))
                dt_CIRData.Rows(i)("Taxrate") = Tax_rateRider
                dt_CIRData.Rows(i)("Taxamount") = Double.Parse(dt_CIRData.Rows(i)("Taxrate")) * Double.Parse(dt_CIRData.Rows(i)("BasePremium"))
                dt_CIRData.Rows(i)("FinalamountWithTax") = Double.Parse(dt_CIRData.Rows(i)("Taxamount")) + (Double.Parse(dt_CIRData.Rows(i)("Finalamount")))

                strSQL(0) = ""
                strSQL(0) = "Insert into APC"
                strSQL(0) = strSQL(0) & " values(" & (i + 1) & ", '" & Replace(txtName.Text, "'", "''") & "','" & Replace(STR_Policy_Number, "'", "''") & "','"
                strSQL(0) = strSQL(0) & chkFRDRider4.Text & "',4," & Discount_rate * 100 & "," & Tax_rate * 100 & "," & Tax_rateXRT * 100 & "," & Tax_rateRider * 100 & ","
                strSQL(0) = strSQL(0) & (i + 1) & ",'" & dt_CIRData.Rows(i)("Duedate") & "'," & Double.Parse(txtPolicyIntallment_CIR.Text) & ","
                strSQL(0) = strSQL(0) & dt_CIRData.Rows(i)("Discountamount") & "," & dt_CIRData.Rows(i)("Taxamount") & "," & 0 & ","
                strSQL(0) = strSQL(0) & 0 & "," & 0 & "," & dt_CIRData.Rows(i)("FinalamountWithTax") & ",0,'" & SalesChannel & "')"
                objDB.ExecuteNonSql(strSQL)
            Next
        End If
        ' No WHERE clause, so every APC row, rider rows included, gets the base-plan total rounded
        ' to whole units. For example, a total of 1234567.6 is stored as 1234568.
        strSQL(0) = "update APC set TotalAmountPay = " & Math.Round(TPremDue, 0).ToString
        objDB.ExecuteNonSql(strSQL)
        ' All five tables are added even when their rider was not ticked; those tables simply have
        ' no rows.
        Ds.Tables.Add(dt_ProdData)
        Ds.Tables.Add(dt_IDBRData)
        Ds.Tables.Add(dt_CIRData)
        Ds.Tables.Add(dt_IBRData)
        Ds.Tables.Add(dt_ABRData)
        ' Marks all added rows as unchanged before the tables are handed on.
        Ds.AcceptChanges()
        ' The report file APC.rpt is loaded from the 8.5 folder under the working folder path and
        ' shown in a new CRV form. PQSorQPE is set to CRV.PQSQPE.EBI before Show.
        rpt = New CRV
        rpt.rd.Load(dbUtility.getWorkingFolderPath() & "8.5\APC.rpt")
        rpt.CrystalReportViewer1.ReportSource = rpt.rd
        rpt.CrystalReportViewer1.DisplayGroupTree = False
        rpt.PQSorQPE = CRV.PQSQPE.EBI
        rpt.Show()
    End Sub
    ''' <summary>
    ''' Returns False if any check fails, and each failure shows its own message box. The first
    ''' chain stops at its first failing check, but each ticked rider block below is checked
    ''' independently, so several messages can appear in one call.
    ''' </summary>
    Public Function input_validation() As Boolean
        input_validation = True
        ' An empty name is reported first. The policy-number checks are reached only when a name
        ' is present.
        If txtName.Text = "" Then
            input_validation = False
            MessageBox.Show("Please Enter Name")
        ElseIf txtPolicynumber.Text = "" And (txtAppnumber.Text = "") Then
            input_validation = False
            MessageBox.Show("Please Enter Base policy number or Application form number ")
        ElseIf txtPolicynumber.Text <> "" And (txtAppnumber.Text <> "") Then
            input_validation = False
            MessageBox.Show("Please Enter one of Base policy number or Application form number ")
        ElseIf txtPolicyPrem.Text = "" Then
            input_validation = False
            MessageBox.Show("Please Enter Number of Policy Premium ")
        ElseIf txtPolicyPrem.Text = "0" Then
            input_validation = False
            MessageBox.Show("Please Enter Number of Policy Premium ")
        ElseIf txtPolicyIntallment.Text = "" Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium")
        ElseIf txtPolicyIntallment.Text = "0" Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium")
        ElseIf txtPolicyIntallment.Text = "" Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium")
        ElseIf txtPolicyIntallment.Text = "0" Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium")
        ElseIf cmbSalesChannel.Text = "Agency" And CMBOption.SelectedIndex = 0 And Double.Parse(txtPolicyIntallment.Text) < 180000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 1,80,000 for 7 pay")
            txtPolicyIntallment.Text = 180000
        ElseIf cmbSalesChannel.Text = "Agency" And CMBOption.SelectedIndex = 1 And Double.Parse(txtPolicyIntallment.Text) < 140000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 1,40,000 for 10 pay")
            txtPolicyIntallment.Text = 140000
        ElseIf cmbSalesChannel.Text = "CA Broker & Others" And CMBOption.SelectedIndex = 0 And Double.Parse(txtPolicyIntallment.Text) < 125000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 1,25,000 for 7 pay")
            txtPolicyIntallment.Text = 125000
        ElseIf cmbSalesChannel.Text = "CA Broker & Others" And CMBOption.SelectedIndex = 1 And Double.Parse(txtPolicyIntallment.Text) < 95000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 95,000 for 10 pay")
            txtPolicyIntallment.Text = 95000
        ElseIf cmbSalesChannel.Text = "Bluechip" And CMBOption.SelectedIndex = 0 And Double.Parse(txtPolicyIntallment.Text) < 25000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 25,000 for 7 pay")
            txtPolicyIntallment.Text = 25000
        ElseIf cmbSalesChannel.Text = "Bluechip" And CMBOption.SelectedIndex = 1 And Double.Parse(txtPolicyIntallment.Text) < 25000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 25,000 for 10 pay")
            txtPolicyIntallment.Text = 25000
        ElseIf cmbSalesChannel.Text = "IEP Insurance" And CMBOption.SelectedIndex = 0 And Double.Parse(txtPolicyIntallment.Text) < 50000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 50,000 for 7 pay")
            txtPolicyIntallment.Text = 50000
        ElseIf cmbSalesChannel.Text = "IEP Insurance" And CMBOption.SelectedIndex = 1 And Double.Parse(txtPolicyIntallment.Text) < 50000 Then
            input_validation = False
            MessageBox.Show("Please Enter Policy Premium greater than or equal to 50,000 for 10 pay")
            txtPolicyIntallment.Text = 50000
        End If
        ' Rider checks run only for ticked riders. An empty or "0" count or premium fails, which
        ' keeps the Short.Parse and Double.Parse calls in the generation loops from seeing empty
        ' text.
        If chkFRDRider2.Checked = True Then
            If txtNumberIntallment_ADBR.Text = "" Then
                input_validation = False
                MessageBox.Show("Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_ADBR.Text = "0" Then
                input_validation = False
                MessageBox.Show("Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_ADBR.Text = "" Then
                input_validation = False
                MessageBox.Show("Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_ADBR.Text = "0" Then
                input_validation = False
                MessageBox.Show("Please Enter Policy Premium ")
            End If
        End If
        If chkFRDRider3.Checked = True Then
            If txtNumberIntallment_IBR.Text = "" Then
                input_validation = False
                MessageBox.Show("Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_IBR.Text = "0" Then
                input_validation = False
                MessageBox.Show("Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_IBR.Text = "" Then
                input_validation = False
                MessageBox.Show("Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_IBR.Text = "0" Then
                input_validation = False
                MessageBox.Show("Please Enter Policy Premium ")
            End If
        End If
        If chkFRDRider4.Checked = True Then
            If txtNumberIntallment_CIr.Text = "" Then
                input_validation = False
                ' This overload takes the text box as the owner window, and the second argument is
                ' the message text.
                MessageBox.Show(txtNumberIntallment_CIr, "Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_CIr.Text = "0" Then
                input_validation = False
                MessageBox.Show(txtNumberIntallment_CIr, "Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_CIR.Text = "" Then
                input_validation = False
                MessageBox.Show(txtPolicyIntallment_CIR, "Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_CIR.Text = "0" Then
                input_validation = False
                MessageBox.Show(txtPolicyIntallment_CIR, "Please Enter Policy Premium ")
            End If
        End If
        If chkFRDRider5.Checked = True Then
            If txtNumberIntallment_ABR.Text = "" Then
                input_validation = False
                MessageBox.Show(txtNumberIntallment_ABR, "Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_ABR.Text = "0" Then
                input_validation = False
                MessageBox.Show(txtNumberIntallment_ABR, "Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_ABR.Text = "" Then
                input_validation = False
                MessageBox.Show(txtPolicyIntallment_ABR, "Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_ABR.Text = "0" Then
                input_validation = False
                MessageBox.Show(txtPolicyIntallment_ABR, "Please Enter Policy Premium ")
            End If
        End If
    End Function
    'To display input_valid_err in front of control in error provider 18-JUNE-2011
    Public Function input_validation_err() As Boolean
        'to clear error provider
        ErrorProvider1.SetError(txtName, "")
        ' Mirrors the required-field checks of input_validation using ErrorProvider1 marks next to
        ' each control instead of message boxes. It has no policy-number or minimum-premium
        ' checks, and only txtName's mark is cleared first.
        If txtName.Text = "" Then
            input_validation_err = False
            ErrorProvider1.SetError(txtName, "Please Enter Name")
        ElseIf txtPolicyPrem.Text = "" Then
            input_validation_err = False
            ErrorProvider1.SetError(txtPolicyPrem, "Please Enter Number of Policy Premium ")
        ElseIf txtPolicyPrem.Text = "0" Then
            input_validation_err = False
            ErrorProvider1.SetError(txtPolicyPrem, "Please Enter Number of Policy Premium ")
        ElseIf txtPolicyIntallment.Text = "" Then
            input_validation_err = False
            ErrorProvider1.SetError(txtPolicyIntallment, "Please Enter Policy Premium")
        ElseIf txtPolicyIntallment.Text = "0" Then
            input_validation_err = False
            ErrorProvider1.SetError(txtPolicyIntallment, "Please Enter Policy Premium")
        ElseIf txtPolicyIntallment.Text = "" Then
            input_validation_err = False
            ErrorProvider1.SetError(txtPolicyIntallment, "Please Enter Policy Premium")
        ElseIf txtPolicyIntallment.Text = "0" Then
            input_validation_err = False
            ErrorProvider1.SetError(txtPolicyIntallment, "Please Enter Policy Premium")
        End If
        ' The rider checks follow the same order as in input_validation.
        If chkFRDRider2.Checked = True Then
            If txtNumberIntallment_ADBR.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_ADBR, "Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_ADBR.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_ADBR, "Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_ADBR.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_ADBR, "Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_ADBR.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_ADBR, "Please Enter Policy Premium ")
            End If
        End If
        If chkFRDRider3.Checked = True Then
            If txtNumberIntallment_IBR.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_IBR, "Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_IBR.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_IBR, "Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_IBR.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_IBR, "Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_IBR.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_IBR, "Please Enter Policy Premium ")
            End If
        End If
        If chkFRDRider4.Checked = True Then
            If txtNumberIntallment_CIr.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_CIr, "Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_CIr.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_CIr, "Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_CIR.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_CIR, "Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_CIR.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_CIR, "Please Enter Policy Premium ")
            End If
        End If
        If chkFRDRider5.Checked = True Then
            If txtNumberIntallment_ABR.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_ABR, "Please Enter Number of Policy Premium ")
            ElseIf txtNumberIntallment_ABR.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtNumberIntallment_ABR, "Please Enter Number of Policy Premium ")
            ElseIf txtPolicyIntallment_ABR.Text = "" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_ABR, "Please Enter Policy Premium ")
            ElseIf txtPolicyIntallment_ABR.Text = "0" Then
                input_validation_err = False
                ErrorProvider1.SetError(txtPolicyIntallment_ABR, "Please Enter Policy Premium ")
            End If
        End If
    End Function
    ''' <summary>
    ''' Replaces Ds and all five tables with new, empty ones, so each Generate click starts its row
    ''' indices at 0.
    ''' </summary>
    Public Sub Create_table()
        Ds = New DataSet
        dt_ProdData = New DataTable
        dt_IDBRData = New DataTable
        dt_CIRData = New DataTable
        dt_IBRData = New DataTable
        dt_ABRData = New DataTable
        ' Columns.Add with only a name creates String columns, so every computed number is stored
        ' as text and has to be parsed back with Double.Parse.
        dt_ProdData.Columns.Add("Slno")
        dt_ProdData.Columns.Add("Applicable")
        dt_ProdData.Columns.Add("Duedate")
        dt_ProdData.Columns.Add("BasePremium")
        dt_ProdData.Columns.Add("Discountamount")
        dt_ProdData.Columns.Add("Finalamount")
        dt_ProdData.Columns.Add("Taxrate")
        dt_ProdData.Columns.Add("Taxamount")
        dt_ProdData.Columns.Add("XRTPremium")
        dt_ProdData.Columns.Add("DiscountamountXRT")
        dt_ProdData.Columns.Add("FinalamountXRT")
        dt_ProdData.Columns.Add("TaxrateXRT")
        dt_ProdData.Columns.Add("TaxamountXRT")
        dt_ProdData.Columns.Add("TotalPremium")
        dt_ProdData.Columns.Add("TotalTAX")
        dt_ProdData.Columns.Add("Totalamount")
        dt_ProdData.Columns.Add("TotalAmountPay")
        dt_IDBRData.Columns.Add("Slno")
        dt_IDBRData.Columns.Add("Applicable")
        dt_IDBRData.Columns.Add("Duedate")
        dt_IDBRData.Columns.Add("BasePremium")
        dt_IDBRData.Columns.Add("Discountamount")
        dt_IDBRData.Columns.Add("Finalamount")
        dt_IDBRData.Columns.Add("Taxrate")
        dt_IDBRData.Columns.Add("Taxamount")
        dt_IDBRData.Columns.Add("FinalamountWithTax")
        dt_CIRData.Columns.Add("Slno")
        dt_CIRData.Columns.Add("Applicable")
        dt_CIRData.Columns.Add("Duedate")
        dt_CIRData.Columns.Add("BasePremium")
        dt_CIRData.Columns.Add("Discountamount")
        dt_CIRData.Columns.Add("Finalamount")
        dt_CIRData.Columns.Add("Taxrate")
        dt_CIRData.Columns.Add("Taxamount")
        dt_CIRData.Columns.Add("FinalamountWithTax")
        dt_IBRData.Columns.Add("Slno")
        dt_IBRData.Columns.Add("Applicable")
        dt_IBRData.Columns.Add("Duedate")
        dt_IBRData.Columns.Add("BasePremium")
        dt_IBRData.Columns.Add("Discountamount")
        dt_IBRData.Columns.Add("Finalamount")
        dt_IBRData.Columns.Add("Taxrate")
        dt_IBRData.Columns.Add("Taxamount")
        dt_IBRData.Columns.Add("FinalamountWithTax")
        dt_ABRData.Columns.Add("Slno")
        dt_ABRData.Columns.Add("Applicable")
        dt_ABRData.Columns.Add("Duedate")
        dt_ABRData.Columns.Add("BasePremium")
        dt_ABRData.Columns.Add("Discountamount")
        dt_ABRData.Columns.Add("Finalamount")
        dt_ABRData.Columns.Add("Taxrate")
        dt_ABRData.Columns.Add("Taxamount")
        dt_ABRData.Columns.Add("FinalamountWithTax")
    End Sub

    ''' <summary>
    ''' Fills the channel and product lists, sets numeric boxes to "0", and selects default date and
    ''' option values. Setting SelectedIndex on the combo boxes near the end raises their change
    ''' handlers, which then replace the zero defaults.
    ''' </summary>
    Private Sub frmAPC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbSalesChannel.Items.Clear()
        ' The channel list depends on Common.B_OBTERO_SaleChannel. These names must match the
        ' exact strings tested in input_validation and in both SelectedIndexChanged handlers.
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Agency", "CA Broker & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"Bluechip", "IEP Insurance"})
        End If
        ' Jet 4.0 OLE DB provider over the database file path captured in STR_OleDbCon.
        cnLAData.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & STR_OleDbCon & ";Persist Security Info=False"
        cnLAData.Open()
        ' The ProductName equality filter limits the list to a single product name, and showorder
        ' sets the display order.
        cmdLoadProduct.CommandText = "select * from Product Where Products=True and Type ='TRAD' and  ProductName <>'iAssure Single Premium' and ProductName='Guaranteed Savings Insurance Plan' and ProductName <>'LifeGuard' and ProductName <>'Immediate Annuity' order by showorder"
        cmdLoadProduct.CommandType = CommandType.Text
        cmdLoadProduct.Connection = cnLAData
        drProduct = cmdLoadProduct.ExecuteReader
        While drProduct.Read
            ' The second column, the product name, is shown in one of three ways: one specific
            ' name maps to a fixed display name, names starting with * are shown unchanged, and
            ' all others get a fixed prefix.
            If drProduct(1) = "Health Assure" Then   'Only in this case name should be special, other cases it should start with *
                cmbProduct.Items.Add("OBTERO Talnerix Health Assure Plus")
            ElseIf drProduct(1).ToString.StartsWith("*") Then
                cmbProduct.Items.Add(drProduct(1))
            Else
                cmbProduct.Items.Add("OBTERO Talnerix " & drProduct(1))
            End If
        End While
        ' The reader is closed before the connection, as OLE DB requires while a reader is open.
        drProduct.Close()
        cmdLoadProduct.Dispose()
        cnLAData.Close()
        ' Throws if the query returned no rows, because index 0 would not exist.
        cmbProduct.SelectedIndex = 0
        txtTodayDate.Text = Now.Date.ToString("dd-MMM-yyyy")
        ' Zeros are written first so that every numeric box holds parseable text before any
        ' handler reads it.
        txtPolicyPrem.Text = "0"
        txtPolicyIntallment.Text = "0"
        txtXRT.Text = "0"
        txtNumberIntallment_ADBR.Text = "0"
        txtPolicyIntallment_ADBR.Text = "0"
        txtNumberIntallment_IBR.Text = "0"
        txtPolicyIntallment_IBR.Text = "0"
        txtNumberIntallment_CIr.Text = "0"
        txtPolicyIntallment_CIR.Text = "0"
        txtNumberIntallment_ABR.Text = "0"
        txtPolicyIntallment_ABR.Text = "0"
        ' Raises cmbSalesChannel_SelectedIndexChanged, which overwrites the count and premium
        ' boxes according to the current CMBOption index.
        cmbSalesChannel.SelectedIndex = 0
        Dim y As String = cmbPDYear.Text
        ' Offers 101 years, from next year through next year + 100. Selecting index 0 at the end
        ' makes next year the default first due year.
        For i As Integer = Date.Today.Year + 1 To Date.Today.Year + 100 + 1
            cmbPDYear.Items.Add(i)
        Next
        ' Both combo lists are assumed to start at day 1 and January, so index = today's day or
        ' month minus 1 preselects today's day and month.
        cmbPDDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPDMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        cmbPDYear.SelectedIndex = 0
        ' Selecting the first payment option raises CMBOption_SelectedIndexChanged when the index
        ' actually changes, and that sets the option's default count and premium.
        CMBOption.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Each numeric box hands the typed character's code to Common.onlynumber. When its result is
    ''' True, e.Handled suppresses the keystroke.
    ''' </summary>
    Private Sub txtPolicyPrem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPolicyPrem.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtPolicyIntallment_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPolicyIntallment.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtXRT_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtXRT.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtTotalAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalAmount.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtNumberIntallment_ADBR_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumberIntallment_ADBR.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtPolicyIntallment_ADBR_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPolicyIntallment_ADBR.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtNumberIntallment_IBR_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumberIntallment_IBR.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtPolicyIntallment_IBR_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPolicyIntallment_IBR.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtNumberIntallment_CIr_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumberIntallment_CIr.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtPolicyIntallment_CIR_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPolicyIntallment_CIR.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    ''' <summary>
    ''' Closes the form without generating anything.
    ''' </summary>
    Private Sub BtnCancle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancle.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Blank boxes are turned back into "0" before parsing, so the total box always shows base
    ''' premium plus extra premium.
    ''' </summary>
    Private Sub txtPolicyIntallment_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolicyIntallment.Validated
        If txtPolicyIntallment.Text = "" Then
            txtPolicyIntallment.Text = 0
        End If
        If txtXRT.Text = "" Then
            txtXRT.Text = 0
        End If
        txtTotalAmount.Text = Double.Parse(txtPolicyIntallment.Text) + Double.Parse(txtXRT.Text)
    End Sub
    ''' <summary>
    ''' Same recalculation, run when the extra-premium box loses focus.
    ''' </summary>
    Private Sub txtXRT_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtXRT.Validated
        If txtPolicyIntallment.Text = "" Then
            txtPolicyIntallment.Text = 0
        End If
        If txtXRT.Text = "" Then
            txtXRT.Text = 0
        End If
        txtTotalAmount.Text = Double.Parse(txtPolicyIntallment.Text) + Double.Parse(txtXRT.Text)
    End Sub
    ''' <summary>
    ''' Leaving a count or premium box empty puts "0" back. input_validation then rejects that value
    ''' for any ticked rider or for the base plan.
    ''' </summary>
    Private Sub txtPolicyPrem_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolicyPrem.Validated
        If txtPolicyPrem.Text = "" Then
            txtPolicyPrem.Text = 0
        End If
    End Sub
    Private Sub txtNumberIntallment_ADBR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumberIntallment_ADBR.Validated
        If txtNumberIntallment_ADBR.Text = "" Then
            txtNumberIntallment_ADBR.Text = 0
        End If
    End Sub
    Private Sub txtPolicyIntallment_ADBR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolicyIntallment_ADBR.Validated
        If txtPolicyIntallment_ADBR.Text = "" Then
            txtPolicyIntallment_ADBR.Text = 0
        End If
    End Sub
    Private Sub txtNumberIntallment_IBR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumberIntallment_IBR.Validated
        If txtNumberIntallment_IBR.Text = "" Then
            txtNumberIntallment_IBR.Text = 0
        End If
    End Sub
    Private Sub txtPolicyIntallment_IBR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolicyIntallment_IBR.Validated
        If txtPolicyIntallment_IBR.Text = "" Then
            txtPolicyIntallment_IBR.Text = 0
        End If
    End Sub
    Private Sub txtNumberIntallment_CIR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumberIntallment_CIr.Validated
        If txtNumberIntallment_CIr.Text = "" Then
            txtNumberIntallment_CIr.Text = 0
        End If
    End Sub
    Private Sub txtPolicyIntallment_CIR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolicyIntallment_CIR.Validated
        If txtPolicyIntallment_CIR.Text = "" Then
            txtPolicyIntallment_CIR.Text = 0
        End If
    End Sub
    Private Sub txtNumberIntallment_ABR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumberIntallment_ABR.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtPolicyIntallment_ABR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPolicyIntallment_ABR.KeyPress
        Dim keychar As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keychar)
    End Sub
    Private Sub txtNumberIntallment_ABR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumberIntallment_ABR.Validated
        If txtNumberIntallment_ABR.Text = "" Then
            txtNumberIntallment_ABR.Text = 0
        End If
    End Sub
    Private Sub txtPolicyIntallment_ABR_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolicyIntallment_ABR.Validated
        If txtPolicyIntallment_ABR.Text = "" Then
            txtPolicyIntallment_ABR.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Presets the instalment count (6 or 9) and premium for the chosen option and channel.
    ''' Assigning txtPolicyIntallment.Text raises its TextChanged handler, which refreshes the
    ''' total.
    ''' </summary>
    Private Sub CMBOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBOption.SelectedIndexChanged
        If cmbSalesChannel.Text = "Agency" Then
            If CMBOption.SelectedIndex = 0 Then
                txtPolicyPrem.Text = 6
                txtPolicyIntallment.Text = 180000
            Else
                txtPolicyPrem.Text = 9
                txtPolicyIntallment.Text = 140000
            End If
        ElseIf cmbSalesChannel.Text = "CA Broker & Others" Then
            If CMBOption.SelectedIndex = 0 Then
                txtPolicyPrem.Text = 6
                txtPolicyIntallment.Text = 125000
            Else
                txtPolicyPrem.Text = 9
                txtPolicyIntallment.Text = 95000
            End If
        ElseIf cmbSalesChannel.Text = "Bluechip" Then
            If CMBOption.SelectedIndex = 0 Then
                txtPolicyPrem.Text = 6
                txtPolicyIntallment.Text = 50000
            Else
                txtPolicyPrem.Text = 9
                txtPolicyIntallment.Text = 50000
            End If
        ElseIf cmbSalesChannel.Text = "IEP Insurance" Then
            If CMBOption.SelectedIndex = 0 Then
                txtPolicyPrem.Text = 6
                txtPolicyIntallment.Text = 50000
            Else
                txtPolicyPrem.Text = 9
                txtPolicyIntallment.Text = 50000
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same presets when the channel changes, matching channels by exact text. For one
    ''' channel the premium is set once after the option branch.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If cmbSalesChannel.Text = "Agency" Then
            If CMBOption.SelectedIndex = 0 Then
                txtPolicyPrem.Text = 6
                txtPolicyIntallment.Text = 180000
            Else
                txtPolicyPrem.Text = 9
                txtPolicyIntallment.Text = 140000
            End If
        ElseIf cmbSalesChannel.Text = "CA Broker & Others" Then
            If CMBOption.SelectedIndex = 0 Then
                txtPolicyPrem.Text = 6
                txtPolicyIntallment.Text = 125000
            Else
                txtPolicyPrem.Text = 9
                txtPolicyIntallment.Text = 95000
            End If
        ElseIf cmbSalesChannel.Text = "Bluechip" Then
            If CMBOption.SelectedIndex = 0 Then
                txtPolicyPrem.Text = 6
            Else
                txtPolicyPrem.Text = 9
            End If
            txtPolicyIntallment.Text = 50000
        End If
    End Sub

    ''' <summary>
    ''' Keeps the total in step while typing. Writing "0" into an empty box raises this handler once
    ''' more, and it stops there because the text is no longer empty. Any parse error is shown in a
    ''' message box instead of escaping the handler.
    ''' </summary>
    Private Sub txtPolicyIntallment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolicyIntallment.TextChanged
        Try
            If txtPolicyIntallment.Text = "" Then
                txtPolicyIntallment.Text = 0
            End If
            If txtXRT.Text = "" Then
                txtXRT.Text = 0
            End If
            txtTotalAmount.Text = Double.Parse(txtPolicyIntallment.Text) + Double.Parse(txtXRT.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
