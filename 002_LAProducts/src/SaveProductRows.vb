Imports System.Data.OleDb

''' <summary>
''' The QPE/PQS rows that the InsertApplicantData of IncomeForever, IncomeForever2,
''' MoneyBackSolution, MultipleWealthBuilder and InstallmentBasedSolution write (their own
''' InsertApplicantData1 and InsertApplicantData call it), in the columns their
''' LoadDataonProduct and frmProduct read back.
''' </summary>
Friend Module SaveProductRows

    ''' <summary>
    ''' Writes one product row of p. For ProdSeq 1 the customer row is written first, and for PQS
    ''' the earlier rows of the application are cleared before it. QPE rows use form number "1".
    ''' With PQS and a rules-engine result in dsDecision, the decisions of this product
    ''' (products row ProdSeq - 1) are written to the customer, product and PQS_BRE_DETAILS rows.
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
            End If
        Finally
            con.Close()
        End Try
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
        If Not IO.File.Exists(strFile) Then Return Nothing
        Dim ds As New DataSet
        ds.ReadXml(strFile)
        Return ds
    End Function
End Module
