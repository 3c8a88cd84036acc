Imports LAProducts
Imports LoginAssistant

' Product screens of group 4 (Pinnacle II to Shubh Vivah Solution), opened as FrmMain's handlers
' open them: frmProduct made, LoadProduct, SetDefault, Show; the proposer's date of birth is picked
' in frmProduct's own day/month/year lists. Message boxes are closed and their texts kept.
' EBI_Generate ends by opening the written PDF with the desktop's viewer; with no viewer on the
' machine Process.Start throws Win32Exception after the file is written, so that one exception is
' allowed and the file is looked for.
<Collection("Program")>
Public Class ProductsGroup4Tests

    ' Message boxes can open while a screen loads, so one catcher runs for the whole test.
    <ThreadStatic> Private Shared boxes As MessageBoxes

    ' Each test runs on a thread of its own: every New EBIParameters keeps a VB file number of its
    ' thread open (at most 255 a thread), so one thread for all tests would run out.
    Private Shared Sub OnOwnThread(body As Action)
        Dim failure As Exception = Nothing
        Dim th As New Threading.Thread(Sub()
                                           boxes = New MessageBoxes
                                           Try
                                               body()
                                           Catch ex As Exception
                                               failure = ex
                                           Finally
                                               boxes.Dispose()
                                           End Try
                                       End Sub)
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Start()
        th.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Class MessageBoxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Private ReadOnly tmr As New Timer With {.Interval = 30}
        Public Sub New()
            AddHandler tmr.Tick, AddressOf CloseBoxes
            tmr.Start()
        End Sub
        Private Sub CloseBoxes(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name = "MessageBoxForm" Then
                    Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Texts.Add(CStr(fi.GetValue(f)))
                    f.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    ' The iSolutions combos of the Product table (ShowOrder 3000 and over) open with ProdType "combo".
    Private Shared ReadOnly Combos As String() = {"Retirement Income Solution II", "Retirement Income Solution III", "Retirement Income Solution IV", _
        "Retirement Benefit Solution", "Shubh Vivah Solution", "Premium Guarantee Retirement Solution"}

    <ThreadStatic> Private Shared main As FrmMain

    ' FrmMain as submod.Main opens it, then frmProduct as its product pick does.
    Private Shared Function Open(productName As String, age As Integer, Optional prodType As String = Nothing) As frmProduct
        main = New FrmMain()
        main.Show()
        Application.DoEvents()
        Dim frm As New frmProduct()
        frm.objfMain = main
        frm.Tag = "New"
        frm.ProdType = If(prodType, If(Combos.Contains(productName), "combo", "products"))
        frm.LoadProduct(productName, 1, True, "")
        frm.SetDefault()
        frm.Show()
        Application.DoEvents()
        ' Date of birth 1 January, age years ago (the year list starts at this year).
        Ctl(Of ComboBox)(frm, "cmbPDMonth").SelectedIndex = 0
        Ctl(Of ComboBox)(frm, "cmbPDDay").SelectedIndex = 0
        Ctl(Of ComboBox)(frm, "cmbPDYear").SelectedIndex = age
        Application.DoEvents()
        Return frm
    End Function

    ' Closing frmProduct resets the Product table and the shared login details, as the user's close does.
    Private Shared Sub Shut(frm As frmProduct)
        frm.Close()
        frm.Dispose()
        main.Close()
        main.Dispose()
    End Sub

    Private Shared Function Prod(frm As frmProduct, productName As String) As Product
        Return CType(frm.getObject(productName, "", ""), Product)
    End Function

    Private Shared Function Ctl(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Scalar(sql As String) As Object
        Return New LAProducts.DBSQL().ExecuteSQLQuery(sql, LAProducts.DBSQL.ReturnType.Scaler)
    End Function

    Private Shared Function Pdfs() As String()
        Dim root = IO.Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        Return IO.Directory.GetFiles(root, "*.pdf", IO.SearchOption.AllDirectories)
    End Function

    ' Validates (no message expected), then presses the screen's Generate EBI button, which
    ' validates again and writes the illustration.
    Private Sub ValidAndEbi(p As Product)
        boxes.Texts.Clear()
        Assert.True(p.ValidateInputData(), String.Join(" | ", boxes.Texts))
        Try
            Ctl(Of Button)(p, "btnGenerateEBI").PerformClick()
        Catch ex As ComponentModel.Win32Exception
            ' No PDF viewer on this machine.
        End Try
        Application.DoEvents()
        Assert.DoesNotContain(boxes.Texts, Function(t) t.Contains("SQLite") Or t.Contains("Exception"))
    End Sub

    ' Products that write their illustration rows to a table of their own (two rows a year where
    ' the product shows two growth scenarios).
    Private Sub IllustrationRows(name As String, age As Integer, table As String, rows As Integer, Optional fundBox As String = "")
        Dim frm = Open(name, age)
        Try
            Dim p = Prod(frm, name)
            If fundBox <> "" Then Ctl(Of TextBox)(p, fundBox).Text = "100"
            ValidAndEbi(p)
            Assert.Equal(rows, CInt(Scalar("select count(*) from " & table)))
        Finally
            Shut(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PinnacleII_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("PinnacleII", 40, "PINAII", 20)
        End Sub)
    End Sub

    ' A second waiver rider gets a row of its own, carrying the entered sum assured and entry age
    ' plus rider term as maturity and vesting age, as the first rider's row does.
    <Fact>
    Public Sub PinnacleII_SecondRiderRowCarriesEnteredValues()
        OnOwnThread(Sub()
            Dim frm = Open("PinnacleII", 40)
            Dim firstFilled = GetType(Product).GetField("blnIsFirstRiderDataFilled", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
            Try
                Dim p = Prod(frm, "PinnacleII")
                Ctl(Of CheckBox)(p, "chkFRDRider3").Checked = True
                Application.DoEvents()
                Dim ds As New DataSet
                ds.ReadXml(dbUtility.getWorkingFolderPath() & "Sample.xml")
                firstFilled.SetValue(Nothing, True)
                p.WriteProductData(ds, 0)
                Dim row = ds.Tables("riders").Rows(ds.Tables("riders").Rows.Count - 1)
                Assert.Equal("WOPCI", CStr(row("riderCode")))
                Assert.Equal(Ctl(Of TextBox)(p, "txtFRDRiderSA3").Text, CStr(row("riderSumAssured")))
                Assert.Equal(CStr(CInt(p.Age) + CInt(Ctl(Of TextBox)(p, "txtFRDRiderTerm3").Text)), CStr(row("riderMaturityAge")))
                Assert.Equal(CStr(row("riderMaturityAge")), CStr(row("riderVestingAge")))
            Finally
                firstFilled.SetValue(Nothing, False)
                Shut(frm)
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub PinnacleSuper_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("Pinnacle Super", 40, "PINSUP", 20, "txtFRDBalance")
        End Sub)
    End Sub

    <Fact>
    Public Sub PremierWealth_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("Premier Wealth", 30, "PW", 40)
        End Sub)
    End Sub

    ' One PP row per year of the term chosen on the screen.
    <Fact>
    Public Sub PureProtect_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            Dim frm = Open("PureProtect", 36)
            Try
                Dim p = Prod(frm, "PureProtect")
                ValidAndEbi(p)
                Assert.Equal(CInt(Ctl(Of ComboBox)(p, "cmbPODTermofIllustration").Text), CInt(Scalar("select count(*) from PP")))
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveNProtectMass_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("Save N Protect Mass", 36, "SNPM", 10)
        End Sub)
    End Sub

    <Fact>
    Public Sub SavingSuraksha_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("Savings Suraksha", 36, "SS", 10)
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhRetirement_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("Shubh Retirement", 36, "SR", 20)
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhRetirementSP_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("Shubh Retirement SP", 36, "SRSP", 20)
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhRetirementSP1_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            IllustrationRows("Shubh Retirement SP1", 36, "SRSP", 20)
        End Sub)
    End Sub

    ' The scenario 2 (4%) rows show the yield of scenario 2's own fund, below the 8% rows' yield.
    <Fact>
    Public Sub ShubhRetirementSP1_ScenarioTwoYieldIsOnItsOwnFund()
        OnOwnThread(Sub()
            Dim frm = Open("Shubh Retirement SP1", 36)
            Try
                ValidAndEbi(Prod(frm, "Shubh Retirement SP1"))
                Dim y8 = CDbl(Scalar("select Yield from SRSP where IllustrationOption = 8 limit 1"))
                Dim y4 = CDbl(Scalar("select Yield from SRSP where IllustrationOption = 4 limit 1"))
                Assert.True(y8 - y4 > 3, y8 & " / " & y4)
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveNProtect_PremiumFromSumAssuredAndIllustration()
        OnOwnThread(Sub()
            Dim frm = Open("Save N Protect", 36)
            Try
                Dim p = Prod(frm, "Save N Protect")
                Ctl(Of TextBox)(p, "txtPODSumAssured").Text = "500000"
                ValidAndEbi(p)
                Assert.Equal(10, CInt(Scalar("select count(*) from SNP")))
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    ' The critical illness rider premium of a half-yearly policy goes into SNP annualised, as the
    ' accident riders' premiums do.
    <Fact>
    Public Sub SaveNProtect_HalfYearlyCriticalIllnessPremiumStoredAnnualised()
        OnOwnThread(Sub()
            Dim frm = Open("Save N Protect", 36)
            Try
                Dim p = Prod(frm, "Save N Protect")
                Ctl(Of TextBox)(p, "txtPODSumAssured").Text = "500000"
                Dim mode = Ctl(Of ComboBox)(p, "cmbPODPaymentMode")
                mode.SelectedIndex = mode.Items.IndexOf("Half-Yearly")
                Ctl(Of CheckBox)(p, "chkFRDRider4").Checked = True
                Ctl(Of TextBox)(p, "txtFRDRiderSumAssured4").Text = "100000"
                ValidAndEbi(p)
                Dim cir = CDbl(GetType(SaveNProtect).GetField("dCIRPremDouble", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p))
                Assert.True(cir > 0)
                Assert.Equal(CDbl(CInt(cir * 2)), CDbl(Scalar("select C33 from SNP limit 1")))
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    ' Combos that write their illustration as a PDF.
    Private Sub IllustrationPdf(name As String, Optional box As String = "")
        Dim frm = Open(name, 36)
        Try
            Dim p = Prod(frm, name)
            If box = "txtFRDBalance" Then Ctl(Of TextBox)(p, box).Text = "100"
            If box = "txtChildName" Then Ctl(Of TextBox)(p, box).Text = "Asha"
            Dim started = Date.Now.AddSeconds(-1)
            ValidAndEbi(p)
            Assert.Contains(Pdfs(), Function(f) IO.File.GetLastWriteTime(f) >= started)
        Finally
            Shut(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RetirmentSolutionII_ValidInputWritesPdf()
        OnOwnThread(Sub()
            IllustrationPdf("Retirement Income Solution II")
        End Sub)
    End Sub

    <Fact>
    Public Sub RetirementIncomeSolutionIII_ValidInputWritesPdf()
        OnOwnThread(Sub()
            IllustrationPdf("Retirement Income Solution III")
        End Sub)
    End Sub

    <Fact>
    Public Sub RetirementIncomeSolutionIV_ValidInputWritesPdf()
        OnOwnThread(Sub()
            IllustrationPdf("Retirement Income Solution IV")
        End Sub)
    End Sub

    <Fact>
    Public Sub RetirementBenefit_ValidInputWritesPdf()
        OnOwnThread(Sub()
            IllustrationPdf("Retirement Benefit Solution", "txtFRDBalance")
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhRetirementSolution_ValidInputWritesPdf()
        OnOwnThread(Sub()
            IllustrationPdf("Premium Guarantee Retirement Solution")
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhVivahSolution_ValidInputWritesPdf()
        OnOwnThread(Sub()
            IllustrationPdf("Shubh Vivah Solution", "txtChildName")
        End Sub)
    End Sub

    ' Protect Plus is listed with the iSolutions (it has no insta-quote button), so it opens as a combo.
    <Fact>
    Public Sub ProtectPlus_ValidInputBuildsIllustration()
        OnOwnThread(Sub()
            Dim frm = Open("Protect Plus", 36, "combo")
            Try
                Dim p = Prod(frm, "Protect Plus")
                boxes.Texts.Clear()
                Assert.True(p.ValidateInputData(), String.Join(" | ", boxes.Texts))
                Ctl(Of Button)(p, "btnGenerateEBI").PerformClick()
                Application.DoEvents()
                Assert.DoesNotContain(boxes.Texts, Function(t) t.Contains("SQLite"))
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhLife_ValidInputWritesIllustration()
        OnOwnThread(Sub()
            Dim frm = Open("Shubh Life", 36)
            Try
                ValidAndEbi(Prod(frm, "Shubh Life"))
                Assert.True(CInt(Scalar("select count(*) from ELII")) > 0)
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    ' The illustration rows show the fixed 35/65 split between the multi-cap and income funds
    ' that the calculation uses.
    <Fact>
    Public Sub ShubhLife_IllustrationRowsShowTheFundSplit()
        OnOwnThread(Sub()
            Dim frm = Open("Shubh Life", 36)
            Try
                ValidAndEbi(Prod(frm, "Shubh Life"))
                Assert.Equal(35.0, CDbl(Scalar("select MultiCapGrowthPCT from ELII limit 1")), 6)
                Assert.Equal(65.0, CDbl(Scalar("select IncomePCT from ELII limit 1")), 6)
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    ' At 55 the Five Pay option offers the multiple 7 alone, as for older lives.
    <Fact>
    Public Sub ShubhLife_FivePayAt55OffersMultipleSeven()
        OnOwnThread(Sub()
            Dim frm = Open("Shubh Life", 54)
            Try
                Dim p = Prod(frm, "Shubh Life")
                Assert.Equal(55, CInt(p.Age))
                Assert.Equal("Five Pay", Ctl(Of ComboBox)(p, "cmbPremPayOption").Text)
                Assert.Equal({"7"}, Ctl(Of ComboBox)(p, "cmbSumAssuredMultiple").Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    ' Written as a later product of a combo, the products row carries the same sub-name as when
    ' written as the first product (the rules engine builds the application number from it).
    <Fact>
    Public Sub ShubhLife_ComboRowKeepsTheFirstRowsSubName()
        OnOwnThread(Sub()
            Dim frm = Open("Shubh Life", 36)
            Try
                Dim p = Prod(frm, "Shubh Life")
                Assert.True(p.ValidateInputData())
                Dim ds As New DataSet
                ds.ReadXml(LAProducts.dbUtility.getWorkingFolderPath() & "Sample.xml")
                Dim t = ds.Tables("products")
                p.WriteProductData(ds, 0)
                p.WriteProductData(ds, 1)
                Assert.Equal(t.Rows(0)("productSubName"), t.Rows(t.Rows.Count - 1)("productSubName"))
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    ' ---- validation branches: the product's own message refuses the input ----

    Private Sub Refused(name As String, age As Integer, expected As String, Optional setUp As Action(Of Product) = Nothing)
        Dim frm = Open(name, age)
        Try
            Dim p = Prod(frm, name)
            If setUp IsNot Nothing Then setUp(p)
            boxes.Texts.Clear()
            Assert.False(p.ValidateInputData())
            Application.DoEvents()
            Assert.Contains(boxes.Texts, Function(t) t.Contains(expected))
        Finally
            Shut(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ShubhRetirement_RefusesAgeBelow35()
        OnOwnThread(Sub()
            Refused("Shubh Retirement", 30, "Minimum Age is 35")
        End Sub)
    End Sub

    <Fact>
    Public Sub PinnacleII_RefusesSumAssuredBelowTenTimesPremiumUnder45()
        OnOwnThread(Sub()
            Refused("PinnacleII", 40, "Your Sum Assured Amount cannot be less than Rs. 150000", Sub(p) Ctl(Of TextBox)(p, "txtPODSumAssured").Text = "100000")
        End Sub)
    End Sub

    <Fact>
    Public Sub PinnacleSuper_RefusesMissingFundAllocation()
        OnOwnThread(Sub()
            Refused("Pinnacle Super", 40, "Please enter Fund Allocation")
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveNProtect_RefusesPremiumBelowMinimum()
        OnOwnThread(Sub()
            Refused("Save N Protect", 36, "Minimum Annual Premium Should be Rs.12000", Sub(p) Ctl(Of TextBox)(p, "txtPODSumAssured").Text = "100000")
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhVivah_RefusesMissingChildName()
        OnOwnThread(Sub()
            Refused("Shubh Vivah Solution", 36, "Please Enter Child Name")
        End Sub)
    End Sub

    ' ---- calculation rules ----

    ' Cost-of-marriage mode: the premium is the amount wanted at marriage divided by the
    ' Marriage_ratio for the term (20 years: column 3) and the parent's age band (36-40: band 4).
    <Fact>
    Public Sub ShubhVivah_CostOfMarriagePremiumIsAmountOverRatio()
        OnOwnThread(Sub()
            Dim frm = Open("Shubh Vivah Solution", 36)
            Try
                Dim p = Prod(frm, "Shubh Vivah Solution")
                Ctl(Of RadioButton)(p, "chkCostOfMarriage").Checked = True
                Application.DoEvents()
                Dim amount = CDbl(Ctl(Of ComboBox)(p, "cmbAmountRequired").Text)
                Dim ratio = New EBIParameters().getValueLookUp("Marriage_ratio", 3, 4)
                Assert.True(ratio > 0)
                Assert.Equal(Math.Round(amount / ratio, 0).ToString(), Ctl(Of TextBox)(p, "txtPremiumAmount").Text)
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    ' ---- save and load through the PQS tables ----

    ' The product row and the applicant written by InsertApplicantData come back through
    ' LoadDataonProduct (pin code and payment mode).
    Private Sub RoundTrip(name As String)
        Dim frm = Open(name, 36)
        Try
            Dim p = Prod(frm, name)
            p.AppNo = "40404040"
            p.PinCode = "400001"
            p.InsertApplicantData("PQS", 1)
            Assert.Equal(1, CInt(Scalar("select count(*) from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '40404040'")))
            Assert.True(CInt(Scalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = '40404040'")) >= 1)
            Dim mode = Ctl(Of ComboBox)(p, "cmbPODPaymentMode").Text
            p.PinCode = ""
            p.LoadDataonProduct("40404040")
            Assert.Equal("400001", p.PinCode)
            Assert.Equal(mode, Ctl(Of ComboBox)(p, "cmbPODPaymentMode").Text)
        Finally
            Shut(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RetirmentSolutionII_SavesAndLoadsThroughPqsTables()
        OnOwnThread(Sub()
            RoundTrip("Retirement Income Solution II")
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhRetirement_SavesAndLoadsThroughPqsTables()
        OnOwnThread(Sub()
            RoundTrip("Shubh Retirement")
        End Sub)
    End Sub

    <Fact>
    Public Sub RetirementIncomeSolutionIII_SavesAndLoadsThroughPqsTables()
        OnOwnThread(Sub()
            RoundTrip("Retirement Income Solution III")
        End Sub)
    End Sub

    <Fact>
    Public Sub ShubhRetirementSolution_SavesAndLoadsThroughPqsTables()
        OnOwnThread(Sub()
            RoundTrip("Premium Guarantee Retirement Solution")
        End Sub)
    End Sub

    <Fact>
    Public Sub RetirementIncomeSolutionIV_SavesAndLoadsThroughPqsTables()
        OnOwnThread(Sub()
            RoundTrip("Retirement Income Solution IV")
        End Sub)
    End Sub

    ' frmProduct's Print InstaQuote with the login section filled saves the application; FrmMain's
    ' retrieve by that number opens it again. entries ("box=value;...") are entered (and left) first;
    ' each box of checks shows again the text it had when the quote was printed.
    <Theory>
    <InlineData("PinnacleII", 40, "txtPODModalPremium=30000", "txtPODModalPremium;txtPODSumAssured")>
    <InlineData("Premier Wealth", 30, "txtPODModalPremium=30000;txtPODSumAssured=200000", "txtPODModalPremium;txtPODSumAssured")>
    <InlineData("Savings Suraksha", 36, "cmbPolicyTerm=15;txtModalPremium=20000", "cmbPolicyTerm;txtModalPremium")>
    <InlineData("Shubh Life", 36, "txtModalPremium=30000", "txtPODTotalFirstPremium")>
    <InlineData("Shubh Retirement SP1", 36, "txtModalPremium=150000", "txtModalPremium")>
    Public Sub Product_PrintInstaQuoteSavesAndRetrieveReopens(name As String, age As Integer, entries As String, checks As String)
        OnOwnThread(Sub()
            Dim frm = Open(name, age)
            Dim opened As frmProduct = Nothing
            Try
                Dim p = Prod(frm, name)
                For Each entry In entries.Split(";"c)
                    Dim box = Ctl(Of Control)(p, entry.Split("="c)(0))
                    box.Text = entry.Split("="c)(1)
                    GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
                    Application.DoEvents()
                Next
                Dim saved = checks.Split(";"c).Select(Function(b) Ctl(Of Control)(p, b).Text).ToList()
                boxes.Texts.Clear()
                Dim r = PrintAndRetrieve(frm, "40404041")
                opened = r.Frm
                Assert.DoesNotContain(boxes.Texts.Concat(r.Printed).Concat(r.Reopening), Function(t) t.Contains("SQLite") Or t.Contains("Exception"))
                Assert.Equal(1, CInt(Scalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = '40404041'")))
                Dim again = Prod(opened, name)
                Assert.Equal(saved, checks.Split(";"c).Select(Function(b) Ctl(Of Control)(again, b).Text).ToList())
                Assert.Equal("400001", again.PinCode)
            Finally
                If opened IsNot Nothing Then opened.Close()
                Shut(frm)
            End Try
        End Sub)
    End Sub
    ' The top-up button opens frmTopUpNew (modal) with each year list holding years 1 to the term.
    Private Sub TopUpOpensWithTermYears(name As String, button As String, termBox As String)
        Dim frm = Open(name, 36)
        Try
            Dim p = Prod(frm, name)
            Dim term = CInt(p.Controls.Find(termBox, True)(0).Text)
            Dim counts As New List(Of Integer)
            Dim watch As New Timer With {.Interval = 50}
            AddHandler watch.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf f Is frmTopUpNew Then
                                               watch.Stop()
                                               counts.Add(CType(f, frmTopUpNew).GetRequiredTopUp_YearCombo(1).Items.Count)
                                               counts.Add(CType(f, frmTopUpNew).GetRequiredTopUp_YearCombo(10).Items.Count)
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
            watch.Start()
            Ctl(Of Button)(p, button).PerformClick()
            watch.Dispose()
            Assert.Equal({term, term}, counts.ToArray())
        Finally
            Shut(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PremierWealth_TopUpScreenOpensWithTermYears()
        OnOwnThread(Sub()
            TopUpOpensWithTermYears("Premier Wealth", "btnTopUp", "cmbPODTermofIllustration")
        End Sub)
    End Sub

    ' A saved application with the Return Guarantee Fund (PREMIUM_TYPE Yes) ticks chkFRDRGF: the
    ' first investment goes to the RGF fund, and the fund value shown counts it.
    <Fact>
    Public Sub PremierWealth_RgfFundCountsInFundValue()
        OnOwnThread(Sub()
            Dim frm = Open("Premier Wealth", 30)
            Try
                Dim p = Prod(frm, "Premier Wealth")
                Ctl(Of CheckBox)(p, "chkFRDRGF").Checked = True
                ValidAndEbi(p)
                Dim invested = CDbl(Scalar("select C07 from PW where cast(C01 as integer) = 1 and cast(C35 as integer) = 10"))
                Dim fund = CDbl(Scalar("select C17 from PW where cast(C01 as integer) = 1 and cast(C35 as integer) = 10"))
                Assert.True(fund > invested / 2, fund & " of " & invested)
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub PinnacleSuper_TopUpScreenOpensWithTermYears()
        OnOwnThread(Sub()
            TopUpOpensWithTermYears("Pinnacle Super", "btntopup", "txtPODTerm")
        End Sub)
    End Sub
    ' An age outside the rider entry ages clears the riders; coming back to a valid age the
    ' illustration still reads the accident cover as a number.
    <Fact>
    Public Sub PureProtect_IllustrationAfterAgeOutsideRiderAges()
        OnOwnThread(Sub()
            Dim frm = Open("PureProtect", 36)
            Try
                Dim p = Prod(frm, "PureProtect")
                Ctl(Of ComboBox)(frm, "cmbPDYear").SelectedIndex = 62
                Application.DoEvents()
                Ctl(Of ComboBox)(frm, "cmbPDYear").SelectedIndex = 36
                Application.DoEvents()
                ValidAndEbi(p)
                Assert.Equal(CInt(Ctl(Of ComboBox)(p, "cmbPODTermofIllustration").Text), CInt(Scalar("select count(*) from PP")))
            Finally
                Shut(frm)
            End Try
        End Sub)
    End Sub
    ' The screen's quotation button: applicant and product rows written through WriteApplicantData,
    ' WriteProductData and InsertApplicantData("QPE"), then the quotation report.
    <Fact>
    Public Sub PinnacleII_QuotationWritesQpeRows()
        OnOwnThread(Sub()
            Dim frm = Open("PinnacleII", 40)
            Try
                Dim p = Prod(frm, "PinnacleII")
                boxes.Texts.Clear()
                Ctl(Of Button)(p, "btnGenerateQPE").PerformClick()
                Application.DoEvents()
                Assert.DoesNotContain(boxes.Texts, Function(t) t.Contains("SQLite") Or t.Contains("Exception"))
                Assert.Equal(1, CInt(Scalar("select count(*) from QPE_LA_PRODUCT_DETAILS where PRODUCT_CODE = 'U77'")))
                Assert.Equal(1, CInt(Scalar("select count(*) from QPE_LA_CUSTOMER_DETAILS")))
            Finally
                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is CRV).ToList()
                    f.Close()
                Next
                Shut(frm)
            End Try
        End Sub)
    End Sub
End Class
