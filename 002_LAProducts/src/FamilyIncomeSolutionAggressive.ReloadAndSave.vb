' Loads and saves one product's rows and computes the values behind its premium and benefit
' illustration. LoadDataonProduct reads a saved application back into the form.
' InsertApplicantData writes customer, product and rules-engine decision rows to either the QPE or
' the PQS tables, sending every statement through ExecuteParamSql. calculateSAmultiple maps age to
' a sum-assured multiple, and EBI_Generate prepares the output array and input before producing
' the scenario.
Imports System.Data.OleDb
Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

    'Global variables to form EBI input
    'Array of EBI parameters for each type of input


    Private Const iRowsPerPage_GSIP As Integer = 30


    ''' <summary>
    ''' Each row read overwrites the same controls and fields, so if several rows share the
    ''' application number, the last row read wins.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim nCon As New OleDbConnection
        Dim nCmd As New OleDbCommand
        nCon.ConnectionString = ConnectionString
        nCon.Open()
        Dim nReader As OleDbDataReader = Nothing
        Try

        nCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        nCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", strAppNo)
        nCmd.Connection = nCon

        nReader = nCmd.ExecuteReader

        While nReader.Read

            ' GetComboText yields the list index matching the stored text, and that index becomes
            ' the selection.
            Me.cmbPaymentMode.SelectedIndex = GetComboText(nReader("MODEOFPAYMENT").ToString, Me.cmbPaymentMode)

            ' The ECS city controls are shown and filled only for Monthly-ECS; for every other
            ' mode they are hidden and left unselected.
            If nReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                Me.cmbPODECSCity.Visible = True
                Me.lblPODECSCity.Visible = True
                Me.cmbPODECSCity.SelectedIndex = GetComboText(nReader("ECSCITY_UI"), Me.cmbPODECSCity)
            Else
                Me.cmbPODECSCity.Visible = False
                Me.lblPODECSCity.Visible = False
            End If

            AppNo = nReader("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(nReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(nReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(nReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = nReader("MICR_CODE")
            PinCode = nReader("PIN_CODE")
            TotalFPD = nReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(nReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the stored text is exactly "Submitted"; anything else,
            ' including an empty value, gives False.
            IsSignedBI = IIf(nReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(nReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(nReader("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        If nReader IsNot Nothing Then nReader.Close()
        nCmd.Dispose()
        nCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the applicant and this product to the QPE (quotation) or PQS (application) tables and
    ''' the rules-engine decisions, read from dsQPE for QPE and from strFilePath for PQS.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' For a quotation the form number is the fixed "1"; an application uses AppNo.
        Dim strFormNo As String = IIf(QPEorPQS = "PQS", AppNo, "1")
        ' The ECS city is kept only for Monthly-ECS and is written to both ECSCITY_UI and
        ' ECSCITY_NAME below.
        Dim strECSCity As String = IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        ' Saving the first product of an application clears its earlier customer, product and
        ' decision rows, so a resave replaces the data instead of adding to it. Later products
        ' skip this so product 1's rows survive.
        If QPEorPQS = "PQS" And ProdSeq = 1 Then
            ExecuteParamSql("Delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO=?", AppNo)
            ExecuteParamSql("Delete from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO=?", AppNo)
            ExecuteParamSql("Delete from PQS_BRE_DETAILS where [APPLICATION_NO]=?", "CM" & AppNo & "AP0101")
        End If
        ' Writes the customer row on every QPE call, but for PQS only with the first product, so
        ' one application gets one customer row.
        If QPEorPQS = "QPE" Or ProdSeq = 1 Then
            ExecuteParamSql("insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(?,?,?,?,?,?,?,?,?,?)", _
                            strFormNo, Date.Today, FirstName, "" & LastName, DateOfBirth, Gender, Age, AgeProof, MaritalStatus, IIf(Staff, "Yes", "No"))
        End If
        ' The table name is built from QPEorPQS, so it must be "QPE" or "PQS". The modal premium
        ' fills both TOTAL_FIRST_PREMIUM and MODALPREMIUM, and Val turns non-numeric text into 0.
        ExecuteParamSql("insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM,T_ABR_PREMIUM,T_CIR_PREMIUM,LSRP_PORTFOLIO,PROD_SEQUENCE,APPLICATION_NUMBER,PRODUCT_CODE,PROD_NAME,MODEOFPAYMENT,TOTAL_FIRST_PREMIUM,ANNUALPREMIUM,MODALPREMIUM,MAXIMISER,BALANCER,PROTECTOR,PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PAYMENTTERM,PRODUCTTERM,BASEPLANSUMASSURED,SalesChannel,ECSCITY_UI,ECSCITY_NAME) values(?,0,0,0,'Fixed',?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", _
                        strFormNo, ProdSeq, IIf(QPEorPQS = "PQS", AppNo, "APP1"), strProductCode, StrProductName, cmbPaymentMode.Text, Val(txtModalPremium.Text), Val(txtAnnualPremium.Text), Val(txtModalPremium.Text), _
                        EbiInput.MultiCapGrowthPCT, EbiInput.MultiCapBalPCT, EbiInput.IncomePCT, EbiInput.MoneyMarketPCT, EbiInput.BluechipPCT, EbiInput.OpportunityPCT, EbiInput.MaximizerPCT, _
                        EbiInput.PremiumPaymentTerm, EbiInput.Term, dblProduct1SumAssured + dblProduct2SumAssured, cmbSalesChannel.Text, strECSCity, strECSCity)

        Dim dsDecision As New DataSet
        If QPEorPQS = "QPE" Then
            dsDecision = dsQPE
        Else
            ' The PQS path reads the rules-engine result from the XML file at strFilePath; QPE
            ' reuses dsQPE already in memory.
            dsDecision.ReadXml(strFilePath)
            Dim strPAN As String = ""
            ' The first declaration found supplies the PAN text, checked in the order PAN, Form
            ' 60, NRI declaration; with none it stays empty.
            If IsPan Then
                strPAN = ChkPan.Text
            ElseIf IsForm60 Then
                strPAN = chkFrm60.Text
            ElseIf IsPanDeclarationNRI Then
                strPAN = ChkNRI.Text
            End If
            ' ProdSeq is 1-based, so ProdSeq 2 reads row index 1 of finalProductDecision.
            Dim drProd As DataRow = dsDecision.Tables("finalProductDecision").Rows(ProdSeq - 1)
            ' Adds the document-proof fields and the decision to the row inserted above, and
            ' replaces APPLICATION_NUMBER with the engine's applicationNumber for this product.
            ExecuteParamSql("Update PQS_LA_PRODUCT_DETAILS set state=1,ADDRESS_PROOF=?,IDENTITY_PROOF=?,PIN_CODE=?,MICR_CODE=?,HT_WT=?,INCOME_PROOF=?,EBI_PROOF=?,NOM_AP=?,COLLECTEDPRODUCTFPD=?,MODEOFPAYMENTFPD=?,Pan=?,RuleName=?,Decision=?,Comment=?,Requirement=?,APPLICATION_NUMBER=? where APPLICATION_FORM_NO=? and PROD_SEQUENCE=?", _
                            "" & AddressPhotoProof, "" & IdentityProof, "" & PinCode, "" & MicrCode, IIf(IsHtWtSubmitted, "Submitted", "Not Submitted"), "" & IncomeProof, IIf(IsSignedBI, "Submitted", "Not Submitted"), IIf(IsNomPropAppointee, "Submitted", "Not Submitted"), TotalFPD, "" & PayModeFPD, _
                            strPAN, drProd("ruleName"), drProd("decision"), drProd("comment"), drProd("requirement"), dsDecision.Tables("products").Rows(ProdSeq - 1)("applicationNumber"), AppNo, ProdSeq)
            SaveProductRows.WriteRuleDecisions(ConnectionString, dsDecision, ProdSeq, AppNo)
        End If
        ' Both paths pass this product's productFPD from the products table, so dsQPE must also
        ' carry that table for quotations.
        SetSummaryFPD(dsDecision.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        dsDecision.Dispose()
    End Sub

    ''' <summary>
    ''' Runs one statement whose ? marks take the given values in order.
    ''' </summary>
    Private Sub ExecuteParamSql(ByVal strSql As String, ByVal ParamArray values() As Object)
        ' Each call opens and closes its own connection, so the statements in InsertApplicantData
        ' run as separate operations, not one transaction.
        Using nCon As New OleDbConnection(ConnectionString)
            nCon.Open()
            Using nCmd As New OleDbCommand(strSql, nCon)
                For i As Integer = 0 To values.Length - 1
                    ' OleDb binds parameters by position, not name, so values must come in the
                    ' same order as the ? marks.
                    nCmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                nCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    'Function to Calculate Premium for Combo Products
    Public Sub CalculateComboPremium()

        'Reset the PaymentMode value stored in the Base Combo Product as the same will be reused for GSIP premium calculation
        Product.BaseProdPaymentMode = Me.cmbPaymentMode.Text

        Dim dXRT As Double = 0.03

        ' Integer.Parse throws if the modal premium text is empty or has decimals, such as
        ' "1500.50".
        dTotalPremiumWOXRT_GSIP = Integer.Parse(Me.txtModalPremium.Text)

    End Sub

    '----- Function to calculate Sum Assured for a given Age - Aggressive
    Public Function calculateSAmultiple() As Double
        ' The checks do not return early; each band is tested in turn and the matching one sets
        ' the result. The 26 band ends at iRowsPerPage_GSIP, which is 30, so age 30 gives 25, age
        ' 31 gives 15 and age 64 or over gives 7.
        If Age <= 17 Then
            calculateSAmultiple = 10
        End If
        If Age >= 18 And Age <= 25 Then
            calculateSAmultiple = 30
        End If
        If Age >= 26 And Age <= iRowsPerPage_GSIP Then
            calculateSAmultiple = 25
        End If
        If Age >= 31 And Age <= 35 Then
            calculateSAmultiple = 15
        End If
        If Age >= 36 And Age < 40 Then
            calculateSAmultiple = 15
        End If
        If Age >= 40 And Age <= 45 Then
            calculateSAmultiple = 10
        End If
        If Age >= 46 And Age <= 50 Then
            calculateSAmultiple = 10
        End If
        If Age >= 51 And Age <= 55 Then
            calculateSAmultiple = 10
        End If
        If Age >= 56 And Age <= 60 Then
            calculateSAmultiple = 10
        End If
        If Age >= 61 And Age <= 63 Then
            calculateSAmultiple = 10
        End If
        If Age >= 64 Then
            calculateSAmultiple = 7
        End If
    End Function

    Public Overrides Sub EBI_Generate()
        ' InsertProdToCombo runs first. The output array is sized from the parsed value, and
        ' generateInput must fill the input before EBI_Generate_Scenario_WB runs.
        InsertProdToCombo()
        'Precalculations for EBI Input generation
        iTerm_WB = Integer.Parse(Me.txtModalPremium.Text)

        'Initialize output array
        ReDim Output(iTerm_WB)

        ' The modal premium text is converted implicitly here, so non-numeric text raises an
        ' error.
        dSumAssured = Me.txtModalPremium.Text

        'Create a sample scenario for an RP individual
        generateInput()

        'Generate EBI
        EBI_Generate_Scenario_WB()

    End Sub

End Class
