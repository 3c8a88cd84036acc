Imports LAProducts
Imports LoginAssistant

' Product screens of group 5 (SmartKid to Z), opened in frmProduct as FrmMain's product and
' iSolutions picks open them (LoadProduct, SetDefault, Show), with the proposer's date of birth
' chosen on frmProduct. Message boxes are closed by a timer and their texts kept.
<Collection("Program")>
Public Class ProductsGroup5Tests

    Private Class MessageBoxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly tmr As New Timer With {.Interval = 50}

        Public Sub New()
            AddHandler tmr.Tick, AddressOf CloseBoxes
            tmr.Start()
        End Sub

        Private Sub CloseBoxes(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms
                If f.GetType().Name = "MessageBoxForm" Then
                    Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Texts.Add(CStr(fi.GetValue(f)))
                    f.Close()
                    Exit For
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    Private Shared Function Ctl(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Scalar(sql As String) As Object
        Return New LAProducts.DBSQL().ExecuteSQLQuery(sql, LAProducts.DBSQL.ReturnType.Scaler)
    End Function

    ' frmProduct as FrmMain opens it for a product (prodType "products") or an iSolutions combo
    ' ("combo"); the proposer is then born on 1 January, yearsBack years ago.
    Private Shared Function Open(main As FrmMain, productName As String, prodType As String, yearsBack As Integer) As frmProduct
        Dim frm As New frmProduct()
        frm.Tag = "New"
        frm.ProdType = prodType
        frm.LoadProduct(productName, 1, True, "")
        frm.objfMain = main
        frm.SetDefault()
        frm.Show()
        Application.DoEvents()
        Ctl(Of ComboBox)(frm, "cmbPDYear").SelectedIndex = yearsBack
        Ctl(Of ComboBox)(frm, "cmbPDDay").SelectedIndex = 0
        Ctl(Of ComboBox)(frm, "cmbPDMonth").SelectedIndex = 0
        Application.DoEvents()
        Return frm
    End Function

    ' Runs job with frmProduct open on the product, closing message boxes.
    Private Shared Sub WithProduct(productName As String, prodType As String, yearsBack As Integer, job As Action(Of frmProduct, Product, MessageBoxes))
        Using boxes As New MessageBoxes
            Dim main As New FrmMain()
            main.Show()
            Application.DoEvents()
            Dim frm As frmProduct = Open(main, productName, prodType, yearsBack)
            Dim p As Product = CType(frm.getObject(productName, "", ""), Product)
            Try
                boxes.Texts.Clear()
                job(frm, p, boxes)
            Finally
                ' The life-assured section is shared by all screens; start the next test afresh.
                p.ClearLADetails()
                frm.Dispose()
                main.Dispose()
            End Try
        End Using
    End Sub

    Private Shared Sub SetText(p As Control, name As String, value As String)
        Ctl(Of Control)(p, name).Text = value
        Application.DoEvents()
    End Sub

    ' The unit-linked and traditional screens write their illustration rows to the report table.
    <Theory>
    <InlineData("SmartKid Premier", "SmartKidPremier", "", "SKP", 40)>
    <InlineData("SmartKid New ULRP", "SmartkidNewULRP", "txtFRDGrowth", "SKULRP", 20)>
    <InlineData("SmartKid New ULSP", "SmartkidNewULSP", "txtFRDGrowth", "SKULSP", 20)>
    <InlineData("Smart Life", "SmartKidSuper", "txtFRDGrowth", "WBII", 20)>
    <InlineData("Wealth Builder II", "WealthBuilderII", "txtFRDGrowth", "WBII", 20)>
    <InlineData("SmartKid Regular Premium", "SmartKidRegularPremium", "", "SKRP", 22)>
    <InlineData("Whole Life", "WholeLife", "", "WL", 70)>
    Public Sub Product_ValidInputWritesIllustrationRows(productName As String, className As String, fundBox As String, reportTable As String, rows As Integer)
        WithProduct(productName, "products", 30,
            Sub(frm, p, boxes)
                Assert.Equal(className, p.GetType().Name)
                If fundBox <> "" Then SetText(p, fundBox, "100")
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                p.EBI_Generate()
                Application.DoEvents()
                Assert.Empty(boxes.Texts)
                Assert.Equal(rows, CInt(Scalar("select count(*) from " & reportTable)))
            End Sub)
    End Sub

    ' The solutions write their illustration as a PDF (then hand it to the system's viewer, which
    ' this machine lacks: that last step fails with Access denied).
    <Theory>
    <InlineData("Systematic Retirement Solution", 30, "")>
    <InlineData("Systematic Retirement Solution II", 30, "")>
    <InlineData("Tax Free Income Solution", 30, "")>
    <InlineData("Young Genius", 40, "")>
    Public Sub Solution_ValidInputWritesIllustrationPdf(productName As String, yearsBack As Integer, premium As String)
        WithProduct(productName, "combo", yearsBack,
            Sub(frm, p, boxes)
                If premium <> "" Then SetText(p, "txtPODModalPremium", premium)
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                Dim folder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PDFs")
                Dim before = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, productName & "_EBI_*.pdf").Length, 0)
                Try
                    p.EBI_Generate()
                Catch ex As System.ComponentModel.Win32Exception
                End Try
                Application.DoEvents()
                Dim pdfs = IO.Directory.GetFiles(folder, productName & "_EBI_*.pdf").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).ToList()
                Assert.True(pdfs.Count > before OrElse IO.File.GetLastWriteTime(pdfs.Last()) > Date.Now.AddSeconds(-30))
                Assert.StartsWith("%PDF", IO.File.ReadAllText(pdfs.Last()).Substring(0, 4))
                If productName.StartsWith("Systematic") Then
                    ' The annuity table (six headers, then purchase price, service tax, cess, their total):
                    ' the total is the sum of the two.
                    Dim reader As New iTextSharp.text.pdf.PdfReader(pdfs.Last())
                    Dim cells = Enumerable.Range(1, reader.NumberOfPages).SelectMany(Function(n) Text.RegularExpressions.Regex.Matches(Text.Encoding.ASCII.GetString(reader.GetPageContent(n)), "\((.*?)\)\s*Tj").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value)).ToList()
                    reader.Close()
                    Dim v = cells.IndexOf("ServiceTaxAndEduCess") + 3
                    Assert.Equal(CDbl(cells(v + 1)) + CDbl(cells(v + 2)), CDbl(cells(v + 3)))
                End If
            End Sub)
    End Sub

    <Fact>
    Public Sub SmartKidPremier_RefusesProposerAboveSingleLifeMaximumAge()
        WithProduct("SmartKid Premier", "products", 61,
            Sub(frm, p, boxes)
                Assert.False(p.ValidateInputData())
                Assert.Contains("Invalid Age, valid range 18-60", boxes.Texts)
            End Sub)
    End Sub

    ' Sum assured above the annual premium times the age's multiple (20000 x 39 at age 31).
    <Fact>
    Public Sub SmartkidNewULRP_RefusesSumAssuredBeyondSustainability()
        WithProduct("SmartKid New ULRP", "products", 30,
            Sub(frm, p, boxes)
                SetText(p, "txtFRDGrowth", "100")
                SetText(p, "txtPODSumAssured", "800000")
                Assert.False(p.ValidateInputData())
                Assert.Contains("Sum Assured is not sustainable", boxes.Texts)
            End Sub)
    End Sub

    ' Child entry age 12 makes the term 10: the premium for 200000 then exceeds a tenth of the
    ' sum assured, which the product refuses for the tax benefit.
    <Fact>
    Public Sub SmartKidRegularPremium_ShortTermPremiumAboveTenthOfSumAssuredRefused()
        WithProduct("SmartKid Regular Premium", "products", 30,
            Sub(frm, p, boxes)
                Ctl(Of ComboBox)(p, "cmbPODAgeofChildAtEntry").SelectedIndex = 12
                Application.DoEvents()
                Assert.Equal("10", Ctl(Of TextBox)(p, "txtPODTermofIllustration").Text)
                Assert.Contains("Please choose a higher policy term to be eligible for tax benefits", boxes.Texts)
            End Sub)
    End Sub

    <Fact>
    Public Sub WealthBuilderII_FundAllocationMustAddUpToHundred()
        WithProduct("Wealth Builder II", "products", 30,
            Sub(frm, p, boxes)
                SetText(p, "txtFRDGrowth", "60")
                Assert.False(p.ValidateInputData())
                Assert.Contains("Your fund allocation is adding up to 60% instead of 100%. Please re-enter values", boxes.Texts)
            End Sub)
    End Sub

    ' Regular Pay's premium raised from 48000 to 60000 (and left): the sum assured the screen
    ' computes for it (60000 x 15) passes validation at once.
    <Fact>
    Public Sub WealthBuilderII_RaisedPremiumComputedSumAssuredAccepted()
        WithProduct("Wealth Builder II", "products", 30,
            Sub(frm, p, boxes)
                SetText(p, "txtFRDGrowth", "100")
                SetText(p, "CmbPPo", "Regular Pay")
                SetText(p, "txtPODModalPremium", "60000")
                GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of TextBox)(p, "txtPODModalPremium"), {EventArgs.Empty})
                boxes.Texts.Clear()
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                Assert.Equal("900000", Ctl(Of TextBox)(p, "txtPODSumAssured").Text)
            End Sub)
    End Sub

    ' Written as a later product (Add Product), the products row carries the same sub-name and
    ' term as when written as the first product.
    <Fact>
    Public Sub WealthBuilderII_LaterProductRowKeepsSubNameAndTerm()
        WithProduct("Wealth Builder II", "products", 30,
            Sub(frm, p, boxes)
                SetText(p, "CmbPPo", "Regular Pay")
                Dim ds As New DataSet
                ds.ReadXml(LAProducts.dbUtility.getWorkingFolderPath() & "Sample.xml")
                Dim t = ds.Tables("products")
                p.WriteProductData(ds, 0)
                p.WriteProductData(ds, 1)
                Assert.Equal("UA6LP1", t.Rows(t.Rows.Count - 1)("productSubName"))
                Assert.Equal(t.Rows(0)("productTerm"), t.Rows(t.Rows.Count - 1)("productTerm"))
            End Sub)
    End Sub

    ' Premium 50000 over 10 years: the sum assured must lie between 10 x premium and the age's
    ' multiple; a lower one is refused and raised to that minimum.
    <Fact>
    Public Sub SystematicRetirementSolution_SumAssuredBelowMinimumRaised()
        WithProduct("Systematic Retirement Solution", "combo", 30,
            Sub(frm, p, boxes)
                SetText(p, "txtPODSumAssured", "400000")
                Assert.False(p.ValidateInputData())
                Assert.Contains("Sum Assured is Not Sustainable. Min Sustainable Sum Assured is Rs.500000", boxes.Texts)
                Assert.Equal("500000", Ctl(Of TextBox)(p, "txtPODSumAssured").Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub TaxFreeIncomeSolution_PremiumAboveMaximumRefused()
        WithProduct("Tax Free Income Solution", "combo", 30,
            Sub(frm, p, boxes)
                SetText(p, "txtPODModalPremium", "6000000")
                Assert.False(p.ValidateInputData())
                Assert.Contains("Maximum Annual Premium amount allowed is Rs 5000000", boxes.Texts)
            End Sub)
    End Sub

    <Fact>
    Public Sub YoungGenius_RefusesProposerUnderThirtyFive()
        WithProduct("Young Genius", "combo", 30,
            Sub(frm, p, boxes)
                Assert.False(p.ValidateInputData())
                Assert.Contains("Minimum Age is 35", boxes.Texts)
            End Sub)
    End Sub

    ' The rules engine's answer for an application of up to two products, as the PQS save reads it.
    Private Shared Sub WriteRulesResponse(appNo As String)
        Dim ds As New DataSet("root")
        For Each t In {"finalApplicationDecision", "finalProductDecision", "ruleDecisions"}
            Dim dt = ds.Tables.Add(t)
            For Each c In {"products_Id", "ruleName", "decision", "comment", "requirement"}
                dt.Columns.Add(c)
            Next
            dt.Rows.Add("0", "R1", "ACCEPTED", "ok", "none")
            dt.Rows.Add("1", "R1", "ACCEPTED", "ok", "none")
        Next
        Dim app = ds.Tables.Add("applicant")
        app.Columns.Add("ageProofType")
        app.Rows.Add("Standard")
        Dim prods = ds.Tables.Add("products")
        prods.Columns.Add("applicationNumber")
        prods.Columns.Add("productFPD")
        prods.Rows.Add(appNo, "100000")
        prods.Rows.Add(appNo, "100000")
        IO.Directory.CreateDirectory("C:\Blaze\Advisor61")
        ds.WriteXml("C:\Blaze\Advisor61\SampleGenerateQPEResponse.xml")
    End Sub

    ' Smart Life saves its inputs to the PQS tables and a new screen reads them back.
    <Fact>
    Public Sub SmartLife_SaveAndLoadRoundTrip()
        Const appNo As String = "55500011"
        WriteRulesResponse(appNo)
        WithProduct("Smart Life", "products", 30,
            Sub(frm, p, boxes)
                SetText(p, "txtFRDGrowth", "100")
                Ctl(Of ComboBox)(p, "CmbPPo").SelectedIndex = 0
                Application.DoEvents()
                Dim premium = Ctl(Of TextBox)(p, "txtPODModalPremium").Text
                p.AppNo = appNo
                p.InsertApplicantData("PQS", 1)
                Assert.Equal("One Pay", CStr(Scalar("select Premium_Option from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "'")))
                Assert.Equal("ACCEPTED", CStr(Scalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & appNo & "'")))

                Dim fresh As New SmartKidSuper
                Dim host As New Form
                Try
                    CallByName(fresh, "objFrmProduct", CallType.Let, frm)
                    host.Controls.Add(fresh)
                    host.Show()
                    Application.DoEvents()
                    Ctl(Of ComboBox)(fresh, "CmbPPo").SelectedIndex = 1
                    fresh.LoadDataonProduct(appNo)
                    Assert.Equal("One Pay", Ctl(Of ComboBox)(fresh, "CmbPPo").Text)
                    Assert.Equal("100", Ctl(Of TextBox)(fresh, "txtFRDGrowth").Text)
                    Assert.Equal(premium, Ctl(Of TextBox)(fresh, "txtPODModalPremium").Text)
                Finally
                    host.Dispose()
                End Try
            End Sub)
    End Sub

    ' Rider Yes (after the default No) shows both rider rows: accident and income, each with its
    ' rider sum assured and term. A rider ticked before No and Yes again starts unticked, at 0.
    <Fact>
    Public Sub SmartLife_RiderYesShowsAccidentAndIncomeRiderRows()
        WithProduct("Smart Life", "products", 30,
            Sub(frm, p, boxes)
                Ctl(Of ComboBox)(p, "cmbRider").SelectedIndex = 0
                Application.DoEvents()
                For Each name In {"chkAccidentrider", "txtFRDRiderSA3", "txtFRDRiderTerm3", "chkIncomeRider", "txtIncomeSArider", "txtIncomeriderTerm"}
                    Assert.True(Ctl(Of Control)(p, name).Visible, name)
                Next
                Ctl(Of CheckBox)(p, "chkAccidentrider").Checked = True
                Ctl(Of ComboBox)(p, "cmbRider").SelectedIndex = 1
                Ctl(Of ComboBox)(p, "cmbRider").SelectedIndex = 0
                Application.DoEvents()
                Assert.False(Ctl(Of CheckBox)(p, "chkAccidentrider").Checked)
                Assert.Equal("0", Ctl(Of TextBox)(p, "txtFRDRiderSA3").Text)
            End Sub)
    End Sub

    ' Young Genius saves its two component products (U94 and E05, half the premium each, the
    ' second with seven times that as sum assured) and reads the premium back.
    <Fact>
    Public Sub YoungGenius_SavesBothComponentProductsAndLoadsPremium()
        Const appNo As String = "55500012"
        WriteRulesResponse(appNo)
        WithProduct("Young Genius", "combo", 40,
            Sub(frm, p, boxes)
                SetText(p, "txtPODModalPremium", "50000")
                p.AppNo = appNo
                p.InsertApplicantData("PQS", 1)
                Assert.Equal(2, CInt(Scalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "'")))
                Assert.Equal(175000.0, CDbl(Scalar("select BASEPLANSUMASSURED from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "' and PRODUCT_CODE='E05'")))
                Assert.Equal(25000.0, CDbl(Scalar("select MODALPREMIUM from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "' and PRODUCT_CODE='U94'")))

                SetText(p, "txtPODModalPremium", "30000")
                p.LoadDataonProduct(appNo)
                Assert.Equal("50000", Ctl(Of TextBox)(p, "txtPODModalPremium").Text)
                Assert.Equal(Ctl(Of ComboBox)(p, "cmbPODPaymentMode").Items(0).ToString(), Ctl(Of ComboBox)(p, "cmbPODPaymentMode").Text)
            End Sub)
    End Sub

    ' Insta-quote save (PQS) with the rules engine's answer, then the saved application opened
    ' again: the product row carries the decision, and the screen's amount comes back.
    <Theory>
    <InlineData("SmartKid Premier", "products", "", "txtPODModalPremium")>
    <InlineData("SmartKid New ULRP", "products", "txtFRDGrowth", "txtPODModalPremium")>
    <InlineData("SmartKid New ULSP", "products", "txtFRDGrowth", "txtPODSinglePremium")>
    <InlineData("Wealth Builder II", "products", "txtFRDGrowth", "txtPODModalPremium")>
    <InlineData("SmartKid Regular Premium", "products", "", "txtPODSumAssured")>
    <InlineData("Whole Life", "products", "", "txtPODSumAssured")>
    <InlineData("Systematic Retirement Solution", "combo", "", "")>
    <InlineData("Systematic Retirement Solution II", "combo", "", "")>
    <InlineData("Tax Free Income Solution", "combo", "", "")>
    Public Sub Product_SavedApplicationLoadsBack(productName As String, prodType As String, fundBox As String, amountBox As String)
        Const appNo As String = "55500013"
        WriteRulesResponse(appNo)
        WithProduct(productName, prodType, 30,
            Sub(frm, p, boxes)
                If fundBox <> "" Then SetText(p, fundBox, "100")
                For Each pc In {"cmbPODPCDay", "cmbPODPCMonth", "cmbPODPCYear"}
                    Dim found = p.Controls.Find(pc, True)
                    If found.Length > 0 AndAlso CType(found(0), ComboBox).SelectedIndex < 0 Then CType(found(0), ComboBox).SelectedIndex = 0
                Next
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                p.AppNo = appNo
                p.InsertApplicantData("PQS", 1)
                Assert.Empty(boxes.Texts)
                Assert.Equal("ACCEPTED", CStr(Scalar("select Decision from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "' and PROD_SEQUENCE=1")))
                If amountBox <> "" Then
                    Dim saved = Ctl(Of Control)(p, amountBox).Text
                    SetText(p, amountBox, "7")
                    p.LoadDataonProduct(appNo)
                    Assert.Equal(saved, Ctl(Of Control)(p, amountBox).Text)
                End If
            End Sub)
    End Sub

    ' Monthly-ECS: the PQS save closes the quote of the ECS city name, so the product row is written.
    <Fact>
    Public Sub SystematicRetirementSolution_MonthlyEcsSaveWritesProductRow()
        Const appNo As String = "55500015"
        WriteRulesResponse(appNo)
        WithProduct("Systematic Retirement Solution", "combo", 30,
            Sub(frm, p, boxes)
                SetText(p, "cmbPODPaymentMode", "Monthly-ECS")
                SetText(p, "txtPODModalPremium", "5000")
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                p.AppNo = appNo
                p.InsertApplicantData("PQS", 1)
                Assert.Empty(boxes.Texts)
                Assert.Equal("Monthly-ECS", CStr(Scalar("select MODEOFPAYMENT from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "'")))
            End Sub)
    End Sub

    ' frmProduct's Print InstaQuote with the login section filled saves the application; FrmMain's
    ' retrieve by that number opens it again. entries ("box=value;...") are entered first; each box
    ' of checks shows again the text it had when the quote was printed.
    <Theory>
    <InlineData("Wealth Builder II", "txtFRDGrowth=100;CmbPPo=Regular Pay", "CmbPPo;txtPODModalPremium")>
    Public Sub Product_PrintInstaQuoteSavesAndRetrieveReopens(productName As String, entries As String, checks As String)
        WithProduct(productName, "products", 30,
            Sub(frm, p, boxes)
                For Each entry In entries.Split(";"c)
                    SetText(p, entry.Split("="c)(0), entry.Split("="c)(1))
                Next
                Dim saved = checks.Split(";"c).Select(Function(b) Ctl(Of Control)(p, b).Text).ToList()
                Dim r = PrintAndRetrieve(frm, "55500014")
                Try
                    Assert.Equal(1, CInt(Scalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='55500014'")))
                    Dim again = CType(r.Frm.getObject(productName, "", ""), Product)
                    Assert.Equal(saved, checks.Split(";"c).Select(Function(b) Ctl(Of Control)(again, b).Text).ToList())
                    Assert.Equal("400001", again.PinCode)
                    Assert.DoesNotContain(boxes.Texts.Concat(r.Printed).Concat(r.Reopening), Function(t) t.Contains("SQLite") Or t.Contains("Exception"))
                Finally
                    If r.Frm IsNot Nothing Then r.Frm.Close()
                End Try
            End Sub)
    End Sub

    ' The withdrawal screen opens (modal) with the policy years 6 to the term in its year lists and
    ' at most five withdrawals; 5000 withdrawn in year 6 (within a quarter of the fund) is illustrated.
    <Theory>
    <InlineData("SmartKid New ULRP")>
    <InlineData("SmartKid New ULSP")>
    Public Sub SmartkidNew_WithdrawalScreenOpensWithPolicyYearsAndWithdrawalIllustrated(productName As String)
        WithProduct(productName, "products", 30,
            Sub(frm, p, boxes)
                Dim years As New List(Of String)
                Dim seen As Form = Nothing
                Dim tmr As New Timer With {.Interval = 50}
                AddHandler tmr.Tick,
                    Sub()
                        For Each f As Form In Application.OpenForms
                            If TypeOf f Is frmWirhDrawalNew Then
                                seen = f
                                tmr.Stop()
                                Dim combo = CType(f, frmWirhDrawalNew).GetRequired_WithDrawalCombo(4)
                                years.AddRange(combo.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                                CType(f, frmWirhDrawalNew).GetRequired_WithdrawlAmountTextBox(4).Text = "5000"
                                Ctl(Of Button)(f, "btnPLGSave").PerformClick()
                                Exit For
                            End If
                        Next
                    End Sub
                tmr.Start()
                Ctl(Of Button)(p, "btnWithDrawal").PerformClick()
                tmr.Dispose()
                Assert.NotNull(seen)
                Assert.Equal(Enumerable.Range(6, 15).Select(Function(y) y.ToString()), years)
                SetText(p, "txtFRDGrowth", "100")
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                p.EBI_Generate()
                Application.DoEvents()
                Assert.Empty(boxes.Texts)
            End Sub)
    End Sub

    ' Yearly premium = sum assured / 1000 x (rate - slab discount): at age 30 and term 14 the rate is
    ' 72.457 (WholeLife.txt), the discount 4.3 for 2 to 3 lakh and 5.7 for 3 to 5 lakh.
    <Fact>
    Public Sub WholeLife_PremiumTakesSumAssuredSlabDiscount()
        WithProduct("Whole Life", "products", 30,
            Sub(frm, p, boxes)
                Assert.Equal("14", Ctl(Of ComboBox)(p, "cmbPODTermofIllustration").Text)
                Assert.Equal("15336", Ctl(Of TextBox)(p, "txtPremInst").Text)
                SetText(p, "txtPODSumAssured", "300000")
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                Assert.Equal("20028", Ctl(Of TextBox)(p, "txtPremInst").Text)
            End Sub)
    End Sub

    ' A joint-life application whose spouse is named D'Souza is saved with that name.
    <Fact>
    Public Sub SmartKidPremier_SpouseNameWithApostropheSaved()
        Const appNo As String = "55500015"
        WriteRulesResponse(appNo)
        WithProduct("SmartKid Premier", "products", 30,
            Sub(frm, p, boxes)
                Ctl(Of CheckBox)(p, "ChkJointLife").Checked = True
                SetText(p, "txtSpouseName", "D'Souza")
                p.AppNo = appNo
                p.InsertApplicantData("PQS", 1)
                Assert.Equal("D'Souza", CStr(Scalar("select MA_SPOUSENAME from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "'")))
            End Sub)
    End Sub
End Class
