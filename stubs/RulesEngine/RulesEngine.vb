' A stand-in for the offline rules engine (Blaze Advisor, C:\Blaze\OfflineDeployment), not the real
' product: it applies NO rules. Every product asked about is answered with a plain ACCEPTED decision.
'
' Run.bat PQS (frmProduct.ADBBRECall) or Run.bat QPE (Product.GenerateQPE) starts it in
' C:\Blaze\OfflineDeployment after the program has written the request C:\Blaze\Advisor61\Sample.xml
' (the Sample.xml template filled by the products' WriteApplicantData/WriteProductData). It writes
' into C:\Blaze\Advisor61:
' - SampleGenerateQPEResponse.xml, the answer the products' InsertApplicantData reads (Product.strFilePath):
'   the request's tables echoed back (Application, applicant, products, riders, ...). Of the products rows
'   only those that name a product are answered, in the order asked (the template's unused rows are left
'   out), as the products read the answer of sequence ProdSeq from row ProdSeq - 1. Each gets products_Id
'   (its row index) and
'     applicationNumber  "CM" & form number & sub-name (else product code) & row number in two digits,
'                        e.g. CM12345678AT0101 for the first row of sub-name AT01;
'     productFPD         its first premium: productFPD as the request gave it, else totalFirstPremiumXRT,
'                        else totalFirstPremiumWOXRT (the first that is a number);
'   finalApplicationDecision (one row) and finalProductDecision (one row per product row, products_Id
'   its row index) with ruleName, decision ACCEPTED, comment, requirement; ruleDecisions with no rows,
'   as no rule is applied. The schema is written into the file, so the empty table keeps its columns.
' - STATUS.xml (read by ADBBRECall and Product.BREStatus): Status PASS with the reason, or FAIL when the
'   request can't be read (no answer is written then).
Imports System.Data
Imports System.IO

Module RulesEngine

    Private ReadOnly Folder As String = Path.Combine("..", "Advisor61")

    Function Main(ByVal args() As String) As Integer
        Dim mode As String = If(args.Length > 0, args(0), "")
        Dim answerPath As String = Path.Combine(Folder, "SampleGenerateQPEResponse.xml")
        If File.Exists(answerPath) Then File.Delete(answerPath)
        Dim request As New DataSet
        Try
            request.ReadXml(Path.Combine(Folder, "Sample.xml"))
            If request.Tables("products") Is Nothing Then Throw New InvalidDataException("no products table")
        Catch ex As Exception
            WriteStatus("FAIL", mode & ": Sample.xml not read: " & ex.Message)
            Return 1
        End Try
        Dim count As Integer = Answer(request)
        request.WriteXml(answerPath, XmlWriteMode.WriteSchema)
        WriteStatus("PASS", mode & ": " & count & " product row(s) accepted, no rules applied (stand-in)")
        Return 0
    End Function

    ' Turns the request into the answer in place; returns the number of product rows answered.
    Private Function Answer(ByVal ds As DataSet) As Integer
        Dim products As DataTable = ds.Tables("products")
        For Each c As String In {"products_Id", "applicationNumber", "productFPD"}
            If Not products.Columns.Contains(c) Then products.Columns.Add(c)
        Next
        For i As Integer = products.Rows.Count - 1 To 0 Step -1
            If Text(products.Rows(i), "productCode") = "" AndAlso Text(products.Rows(i), "productName") = "" Then products.Rows.RemoveAt(i)
        Next
        Dim count As Integer = products.Rows.Count
        Dim formNo As String = ""
        If ds.Tables("Application") IsNot Nothing AndAlso ds.Tables("Application").Rows.Count > 0 Then
            formNo = Text(ds.Tables("Application").Rows(0), "applicationFormNumber")
        End If

        Dim appDecision As DataTable = DecisionTable(ds, "finalApplicationDecision")
        Dim prodDecision As DataTable = DecisionTable(ds, "finalProductDecision")
        DecisionTable(ds, "ruleDecisions")
        AddDecision(appDecision, "")
        For i As Integer = 0 To count - 1
            Dim row As DataRow = products.Rows(i)
            row("products_Id") = i.ToString()
            Dim code As String = Text(row, "productSubName")
            If code = "" Then code = Text(row, "productCode")
            row("applicationNumber") = "CM" & formNo & code & (i + 1).ToString("00")
            For Each c As String In {"productFPD", "totalFirstPremiumXRT", "totalFirstPremiumWOXRT"}
                Dim amount As Double
                If Double.TryParse(Text(row, c), amount) Then
                    row("productFPD") = Text(row, c)
                    Exit For
                End If
            Next
            AddDecision(prodDecision, i.ToString())
        Next
        Return count
    End Function

    ' The named table, emptied, with the columns the products read (created when the request has none).
    Private Function DecisionTable(ByVal ds As DataSet, ByVal name As String) As DataTable
        Dim dt As DataTable = ds.Tables(name)
        If dt Is Nothing Then dt = ds.Tables.Add(name)
        dt.Rows.Clear()
        For Each c As String In {"products_Id", "ruleName", "decision", "comment", "requirement"}
            If Not dt.Columns.Contains(c) Then dt.Columns.Add(c)
        Next
        Return dt
    End Function

    Private Sub AddDecision(ByVal dt As DataTable, ByVal productsId As String)
        Dim row As DataRow = dt.NewRow()
        row("products_Id") = productsId
        row("ruleName") = ""
        row("decision") = "ACCEPTED"
        row("comment") = "No rules applied (rules-engine stand-in)"
        row("requirement") = ""
        dt.Rows.Add(row)
    End Sub

    Private Function Text(ByVal row As DataRow, ByVal column As String) As String
        If Not row.Table.Columns.Contains(column) OrElse row.IsNull(column) Then Return ""
        Return row(column).ToString().Trim()
    End Function

    Private Sub WriteStatus(ByVal status As String, ByVal reason As String)
        Dim ds As New DataSet("STATUS")
        Dim dt As DataTable = ds.Tables.Add("Result")
        dt.Columns.Add("Status")
        dt.Columns.Add("Reason")
        dt.Rows.Add(status, reason)
        ds.WriteXml(Path.Combine(Folder, "STATUS.xml"))
    End Sub

End Module
