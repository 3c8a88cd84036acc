Imports System.Data.OleDb

''' <summary>
''' The QPE/PQS rows that the InsertApplicantData of IncomeForever, IncomeForever2,
''' MoneyBackSolution, MultipleWealthBuilder, InstallmentBasedSolution and YoungGenius write (their own
''' InsertApplicantData1 and InsertApplicantData call it), in the columns their
''' LoadDataonProduct and frmProduct read back.
''' </summary>
Friend Module SaveProductRows

    ''' <summary>
    ''' Writes one product row of p. For ProdSeq 1 the customer row is written first, and for PQS
    ''' the earlier rows of the application are cleared before it. QPE rows use form number "1".
    ''' With PQS and a rules-engine result in dsDecision, the decisions of this product
    ''' (products row ProdSeq - 1) are written to the customer, product and PQS_BRE_DETAILS rows,
    ''' with its total first premium.
    ''' </summary>
    Friend Sub SaveProductRow(ByVal p As Product, ByVal strConnection As String, ByVal QPEorPQS As String, ByVal ProdSeq As Integer, _
                              ByVal strCode As String, ByVal strName As String, ByVal strMode As String, ByVal SA As Double, _
                              ByVal term As Integer, ByVal PPterm As Integer, ByVal Prem As Double, ByVal TotalFirstPrem As Double, _
                              ByVal strECSCity As String, ByVal strSalesChannel As String, ByVal dsDecision As DataSet)
        Dim formNo As String = IIf(QPEorPQS = "QPE", "1", CStr(p.AppNo))
        Dim con As New OleDbConnection(strConnection)
        con.Open()
        Try
            If ProdSeq = 1 Then
                If QPEorPQS = "PQS" Then
                    RunSql(con, "Delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = ?", formNo)
                    RunSql(con, "Delete from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = ?", formNo)
                    RunSql(con, "Delete from PQS_BRE_DETAILS where APPLICATION_NO like ?", "%" & formNo & "%")
                End If
                RunSql(con, "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(?,?,?,?,?,?,?,?,?,?,?,?)", _
                    formNo, Date.Today, p.FirstName, p.LastName, p.DateOfBirth, p.Gender, p.Age, p.AgeProof, p.MaritalStatus, _
                    IIf(CBool(p.Staff), "Yes", "No"), IIf(CBool(p.NoServiceTax), "Yes", "No"), IIf(Convert.ToBoolean(p.DistanceMarket), "Yes", "No"))
            End If
            Dim productSql As String = "insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,PROD_SEQUENCE,APPLICATION_NUMBER,PRODUCT_CODE,PROD_NAME,MODEOFPAYMENT,BASEPLANSUMASSURED,PRODUCTTERM,PAYMENTTERM,BASEPREMIUM,MODALPREMIUM,TOTAL_FIRST_PREMIUM,ECSCITY_UI,SALESCHANNEL"
            Dim values As New List(Of Object)(New Object() {formNo, ProdSeq, formNo, strCode, strName, strMode, SA, term, PPterm, Prem, Prem, TotalFirstPrem, strECSCity, strSalesChannel})
            If QPEorPQS = "PQS" Then
                productSql &= ",ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP,COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,PAN"
                values.AddRange(New Object() {p.AddressPhotoProof, p.IdentityProof, p.PinCode, p.MicrCode, _
                    IIf(CBool(p.IsHtWtSubmitted), "Submitted", "Not Submitted"), p.IncomeProof, IIf(CBool(p.IsSignedBI), "Submitted", "Not Submitted"), _
                    IIf(CBool(p.IsNomPropAppointee), "Submitted", "Not Submitted"), p.TotalFPD, p.PayModeFPD, _
                    IIf(CBool(p.IsPan), "PAN", IIf(CBool(p.IsForm60), "FORM60/61", IIf(CBool(p.IsPanDeclarationNRI), "NRI", "")))})
            End If
            productSql &= ") values(" & String.Join(",", Enumerable.Repeat("?", values.Count).ToArray()) & ")"
            RunSql(con, productSql, values.ToArray())

            If QPEorPQS = "PQS" AndAlso dsDecision IsNot Nothing AndAlso dsDecision.Tables.Contains("finalProductDecision") _
               AndAlso dsDecision.Tables("finalProductDecision").Rows.Count >= ProdSeq Then
                Dim app As DataRow = dsDecision.Tables("finalApplicationDecision").Rows(0)
                RunSql(con, "Update PQS_LA_CUSTOMER_DETAILS set RuleName = ?, Decision = ?, Comment = ?, Requirement = ? where APPLICATION_FORM_NO = ?", _
                    app("ruleName"), app("decision"), app("comment"), app("requirement"), formNo)
                Dim prod As DataRow = dsDecision.Tables("finalProductDecision").Rows(ProdSeq - 1)
                Dim appNumber As String = dsDecision.Tables("products").Rows(ProdSeq - 1)("applicationNumber").ToString()
                RunSql(con, "Update PQS_LA_PRODUCT_DETAILS set RuleName = ?, Decision = ?, Comment = ?, Requirement = ?, APPLICATION_NUMBER = ? where APPLICATION_FORM_NO = ? and PROD_SEQUENCE = ?", _
                    prod("ruleName"), prod("decision"), prod("comment"), prod("requirement"), appNumber, formNo, ProdSeq)
                If dsDecision.Tables.Contains("ruleDecisions") Then
                    For Each rule As DataRow In dsDecision.Tables("ruleDecisions").Rows
                        If CStr(rule("products_Id")) = CStr(ProdSeq - 1) Then
                            RunSql(con, "Insert into PQS_BRE_DETAILS (APPLICATION_NO,RuleName,Decision,Comment,Requirement) values(?,?,?,?,?)", _
                                appNumber, rule("ruleName"), rule("decision"), rule("comment"), rule("requirement"))
                        End If
                    Next
                End If
                RunSql(con, "Insert into PQS_BRE_DETAILS (APPLICATION_NO,RuleName,Decision,Comment,Requirement) values(?,'','ACCEPTED','Total First Premium',?)", _
                    appNumber, dsDecision.Tables("products").Rows(ProdSeq - 1)("productFPD"))
            End If
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one product row of p with the given columns (the InsertApplicantData of the
    ''' retirement and Cashrich screens). For ProdSeq 1 the customer row is written first, and for
    ''' PQS the earlier customer and product rows of the application are cleared before it. QPE rows
    ''' use form number "1". For PQS the login details LoadDataonProduct reads back follow, with the
    ''' PAN column where pan is given; with a rules-engine response file (strRulesFile) the
    ''' application's and this part's decisions and the application number it gives the part.
    ''' </summary>
    Friend Sub SaveProductColumns(ByVal p As Product, ByVal strConnection As String, ByVal QPEorPQS As String, ByVal ProdSeq As Integer, _
                                  ByVal cols() As String, ByVal vals() As Object, ByVal pan As Object, ByVal strRulesFile As String)
        Dim formNo As String = IIf(QPEorPQS = "QPE", "1", p.AppNo)
        Dim con As New OleDbConnection(strConnection)
        con.Open()
        Try
            If ProdSeq = 1 Then
                If QPEorPQS = "PQS" Then
                    RunSql(con, "Delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = ?", formNo)
                    RunSql(con, "Delete from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = ?", formNo)
                End If
                RunSql(con, "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(?,?,?,?,?,?,?,?,?,?,?)", _
                    formNo, p.FirstName, p.LastName, p.DateOfBirth, p.Gender, p.Age, p.AgeProof, p.MaritalStatus, IIf(p.Staff, "Yes", "No"), IIf(p.NoServiceTax, "Yes", "No"), IIf(Convert.ToBoolean(p.DistanceMarket), "Yes", "No"))
            End If
            Dim names As New List(Of String)(New String() {"APPLICATION_FORM_NO", "PROD_SEQUENCE", "APPLICATION_NUMBER"})
            Dim values As New List(Of Object)(New Object() {formNo, ProdSeq, formNo})
            names.AddRange(cols)
            values.AddRange(vals)
            If QPEorPQS = "PQS" Then
                names.AddRange(New String() {"ADDRESS_PROOF", "IDENTITY_PROOF", "PIN_CODE", "MICR_CODE", "HT_WT", "INCOME_PROOF", "EBI_PROOF", "NOM_AP", "COLLECTEDPRODUCTFPD", "MODEOFPAYMENTFPD"})
                values.AddRange(New Object() {p.AddressPhotoProof, p.IdentityProof, p.PinCode, p.MicrCode, IIf(p.IsHtWtSubmitted, "Submitted", "Not Submitted"), p.IncomeProof, IIf(p.IsSignedBI, "Submitted", "Not Submitted"), IIf(p.IsNomPropAppointee, "Submitted", "Not Submitted"), p.TotalFPD, p.PayModeFPD})
                If pan IsNot Nothing Then
                    names.Add("PAN")
                    values.Add(pan)
                End If
            End If
            RunSql(con, "insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS (" & String.Join(",", names.ToArray()) & ") values(" & String.Join(",", Enumerable.Repeat("?", values.Count).ToArray()) & ")", values.ToArray())
            If QPEorPQS = "PQS" AndAlso strRulesFile IsNot Nothing Then
                Dim dsRules As New DataSet
                dsRules.ReadXml(strRulesFile)
                Dim appDecision As DataRow = dsRules.Tables("finalApplicationDecision").Rows(0)
                Dim prodDecision As DataRow = dsRules.Tables("finalProductDecision").Rows(ProdSeq - 1)
                RunSql(con, "Update PQS_LA_CUSTOMER_DETAILS set RuleName = ?, Decision = ?, Comment = ?, Requirement = ? where APPLICATION_FORM_NO = ?", _
                    appDecision("ruleName"), appDecision("decision"), appDecision("comment"), appDecision("requirement"), formNo)
                RunSql(con, "Update PQS_LA_PRODUCT_DETAILS set RuleName = ?, Decision = ?, Comment = ?, Requirement = ?, APPLICATION_NUMBER = ? where APPLICATION_FORM_NO = ? and PROD_SEQUENCE = ?", _
                    prodDecision("ruleName"), prodDecision("decision"), prodDecision("comment"), prodDecision("requirement"), dsRules.Tables("products").Rows(ProdSeq - 1)("applicationNumber"), formNo, ProdSeq)
            End If
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the rules engine's answer (dsDecision) for product row ProdSeq of application appNo:
    ''' the application's decision on the customer row, then in PQS_BRE_DETAILS, under the
    ''' application number the engine gives the product, its rule decisions and its total first premium.
    ''' </summary>
    Friend Sub WriteRuleDecisions(ByVal strConnection As String, ByVal dsDecision As DataSet, ByVal ProdSeq As Integer, ByVal appNo As Object)
        Dim drApp As DataRow = dsDecision.Tables("finalApplicationDecision").Rows(0)
        Dim strApplicationNumber As String = dsDecision.Tables("products").Rows(ProdSeq - 1)("applicationNumber")
        Using con As New OleDbConnection(strConnection)
            con.Open()
            RunSql(con, "Update PQS_LA_CUSTOMER_DETAILS set RuleName=?,Decision=?,Comment=?,Requirement=? where APPLICATION_FORM_NO=?", _
                   drApp("ruleName"), drApp("decision"), drApp("comment"), drApp("requirement"), appNo)
            For Each drRule As DataRow In dsDecision.Tables("ruleDecisions").Rows
                If drRule("products_Id") = ProdSeq - 1 Then
                    RunSql(con, "Insert into PQS_BRE_DETAILS Values (?,?,?,?,?)", strApplicationNumber, drRule("ruleName"), drRule("decision"), drRule("comment"), drRule("requirement"))
                End If
            Next
            RunSql(con, "Insert into PQS_BRE_DETAILS Values (?,'','ACCEPTED','Total First Premium',?)", strApplicationNumber, dsDecision.Tables("products").Rows(ProdSeq - 1)("productFPD"))
        End Using
    End Sub

    ''' <summary>Runs one statement on con with its ? markers bound to values in order.</summary>
    Private Sub RunSql(ByVal con As OleDbConnection, ByVal sql As String, ByVal ParamArray values() As Object)
        Using cmd As New OleDbCommand(sql, con)
            For Each value As Object In values
                cmd.Parameters.AddWithValue("?", If(value, ""))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The rules-engine result the product rows take their decisions from: dsQPE for QPE, the
    ''' response file for PQS; Nothing when there is none.
    ''' </summary>
    Friend Function ReadDecisions(ByVal QPEorPQS As String, ByVal dsQPE As DataSet, ByVal strFile As String) As DataSet
        If QPEorPQS = "QPE" Then Return dsQPE
        If Dir(strFile) = "" Then Return Nothing
        Dim ds As New DataSet
        ds.ReadXml(strFile)
        Return ds
    End Function

    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills: one entry per table, its
    ''' columns after the colon. Columns hold the values as written (type Object).
    ''' </summary>
    Friend Function EbiTables(ByVal ParamArray tableDefs() As String) As DataSet
        Dim dsSchema As New DataSet
        For Each tableDef As String In tableDefs
            Dim parts() As String = tableDef.Split(":"c)
            Dim tbl As DataTable = dsSchema.Tables.Add(parts(0))
            For Each colName As String In parts(1).Split(","c)
                tbl.Columns.Add(colName, GetType(Object))
            Next
        Next
        Return dsSchema
    End Function

    ''' <summary>
    ''' The illustration tables of the traditional plans (create_dataSet of IncomeForever,
    ''' IncomeForever2, CashrichRetirementSolution and CashrichWealthSolution; AssetBuilderSolution
    ''' adds two columns).
    ''' </summary>
    Friend Function TradEbiTables() As DataSet
        Return EbiTables( _
            "EBIResponse:FirstName,LastName,DateOfBirth,ChildAge,PremiumPaymentMode,Gender,PPT2,PolicyTerm," & _
            "MaritalStatus,Age,Staff,AgeProof,Term_1,ErrorCode,ErrorMessage", _
            "BenefitDetails:AnnualPremium_1,PremiumPaymentTerm,SumAssured_1,AnnualisedGuaranteedCashBenefit_1," & _
            "MonthlyGuaranteedCashBenefit_1,GuaranteedMaturityBenefit_1,GuaranteedSurrenderValue_1," & _
            "Est_acc_reversionary6_1,Est_acc_reversionary10_1,Est_terminal6_1,Est_terminal10_1," & _
            "Est_death_benefit6_1,Est_death_benefit10_1,Non_Guaranteed_Surrender6_1," & _
            "Non_Guaranteed_Surrender10_1,TotalGCB_1,Est_acc_rev6_1,Est_acc_rev10_1,Terminal_bonus6_1," & _
            "Terminal_bonus10_1,ModalPremium_1,ServiceTax_1,ServiceTax2_1,EduCess_1,EduCess2_1," & _
            "PremiumInstallment_1,PremiumInstallment2_1,EstimatedTotalMaturityBenefit10_1," & _
            "EstimatedTotalMaturityBenefit6_1")
    End Function
End Module
