Imports LAProducts

' Product screens of group 3 (I to M). Each product control is hosted on a form the way frmProduct
' hosts it (the form's late-bound calls answered by HostStub), then given the proposer's details;
' message boxes are caught and closed so a refused input can be checked by its text.
Public Class ProductsGroup3Tests
    Implements IDisposable

    ' Errors inside event handlers are kept (unhandled, they would end the run's message loop).
    Private Shared ReadOnly HandlerErrors As New List(Of Exception)
    Shared Sub New()
        AddHandler Application.ThreadException, Sub(sender, e) HandlerErrors.Add(e.Exception)
    End Sub

    ' Windows a test leaves open are closed, and the parameter readers it let go give back their
    ' file numbers (binary.dat is opened by every EBIParameters).
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            Try
                f.Close()
            Catch ex As Exception
                f.Dispose()
            End Try
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ' Stands in for frmProduct where a product calls back into it (late bound).
    Public Class HostStub
        Public Tag As Object = "New"
        Public Function ValidateBasicInput() As Boolean
            Return False
        End Function
        Public Sub UpdateLADataINALLPRODUCT()
        End Sub
        Public Sub UpdatePayMode()
        End Sub
        Public Sub ComboShowPopUpFocus()
        End Sub
        Public Sub SetControlsAfterDeleteButton(ByVal name As String)
        End Sub
    End Class

    ' Closes every message box shown while it is alive and keeps "caption|text" of each.
    Private Class MessageCatcher
        Implements IDisposable
        Public ReadOnly Seen As New List(Of String)
        Private ReadOnly tmr As New Timer With {.Interval = 30}
        Public Sub New()
            AddHandler tmr.Tick, AddressOf Tick
            tmr.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name = "MessageBoxForm" Then
                    Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Seen.Add(f.Text & "|" & If(fld Is Nothing, "", CStr(fld.GetValue(f))))
                    f.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    ' The screen on a form as frmProduct puts it there (loaded first), then the proposer's details
    ' as frmProduct hands them to its products.
    Private Shared Function Host(p As Product, age As Integer, Optional gender As String = "Male") As Form
        Dim f As New Form
        CallByName(p, "objFrmProduct", CallType.Let, New HostStub)
        Using New MessageCatcher
            ' What an earlier screen left in the shared login details and base payment mode is
            ' cleared, as frmProduct's closing does.
            p.ClearLADetails()
            Product.BaseProdPaymentMode = ""
            p.LoadEXE = False
            f.Controls.Add(p)
            f.Show()
            Application.DoEvents()
            p.FirstName = "Test"
            p.LastName = "Person"
            p.MaritalStatus = "Married"
            p.AgeProof = "Birth Certificate"
            p.DateOfBirth = Date.Today.AddYears(-age).AddDays(-10)
            p.Gender = gender
            p.Age = age
            p.LoadEXE = True
            p.PopulateUpfront()
            Application.DoEvents()
        End Using
        Return f
    End Function

    Private Shared Function Ctl(p As Control, name As String) As Control
        Return p.Controls.Find(name, True)(0)
    End Function

    Private Shared Function DbScalar(sql As String) As Object
        Return New LAProducts.DBSQL().ExecuteSQLQuery(sql, LAProducts.DBSQL.ReturnType.Scaler)
    End Function

    ' Runs a check with message boxes caught; returns what was shown.
    Private Shared Function Shown(a As Action) As List(Of String)
        Using mc As New MessageCatcher
            a()
            Application.DoEvents()
            Return mc.Seen
        End Using
    End Function

    <Fact>
    Public Sub iAssure_SumAssuredAndIllustration()
        Dim p As New iAssure
        Dim f = Host(p, 30)
        Try
            Dim ok As Boolean
            Assert.Empty(Shown(Sub() ok = p.ValidateInputData()))
            Assert.True(ok)
            ' Default single premium 40000 at the 125% cover option: sum assured 50000.
            Assert.Equal("50000", Ctl(p, "txtPODSA").Text)
            Shown(Sub() p.EBI_Generate())
            Assert.Equal(5, CInt(DbScalar("select count(*) from iAssure")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub iAssure_RefusesAgeAboveLimit()
        Dim p As New iAssure
        Dim f = Host(p, 30)
        Try
            Dim ok As Boolean = True
            Shown(Sub() p.Age = 61)
            Dim seen = Shown(Sub() ok = p.ValidateInputData())
            Assert.False(ok)
            Assert.Contains(seen, Function(m) m.EndsWith("|Invalid Age, valid age 18 to 60"))
        Finally
            f.Dispose()
        End Try
    End Sub
    ' Runs validation (no message expected), then the illustration; returns the rows it wrote.
    Private Shared Function ValidThenIllustrate(p As Product, table As String) As Integer
        Dim ok As Boolean
        Assert.Empty(Shown(Sub() ok = p.ValidateInputData()))
        Assert.True(ok)
        Assert.Empty(Shown(Sub() p.EBI_Generate()))
        Return CInt(DbScalar("select count(*) from " & table))
    End Function

    ' Validation refused with the product's own message.
    Private Shared Sub Refused(p As Product, message As String)
        Dim ok As Boolean = True
        Dim seen = Shown(Sub() ok = p.ValidateInputData())
        Assert.False(ok)
        Assert.Contains(seen, Function(m) m.EndsWith("|" & message))
    End Sub

    <Fact>
    Public Sub ImmediateAnnuity_AnnuityFromPurchasePrice()
        Dim p As New ImmediateAnnuity
        Dim f = Host(p, 55)
        Try
            ' Life annuity without return of purchase price, yearly: IARate LTI_Yearly_12 for age 55,
            ' column 2, is the price of 1000 a year, so 200000 buys 200000 / price * 1000.
            Dim price = CDbl(DbScalar("select LTI_Yearly_12_2 from IARate where age = 55"))
            Assert.Equal(Math.Round(200000 / price * 1000), CDbl(Ctl(p, "txtPODAnnuityAmount").Text), 0)
            Assert.Equal(1, ValidThenIllustrate(p, "IA"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ImmediateAnnuity_RefusesAgeBelowMinimum()
        Dim p As New ImmediateAnnuity
        Dim f = Host(p, 35)
        Try
            Refused(p, "Age should be between 40 and 100")
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeGuard_PremiumFromRateTable()
        Dim p As New LifeGuard
        Dim f = Host(p, 30)
        Try
            ' Return-of-premium plan, sum assured 2550000, term 5, yearly: rate 0.9 e^(0.065*12) (1 + 5/40)
            ' x 1.6 per 1000, less the 0.2 volume discount of the 25 lakh band.
            Dim rate = Math.Round(1.6 * 0.9 * Math.Exp(0.065 * 12) * (1 + 5 / 40.0), 4)
            Assert.Equal(Math.Round(2550000 * (rate - 0.2) / 1000), CDbl(Ctl(p, "txtPremInst").Text))
            Assert.Equal(5, ValidThenIllustrate(p, "LG"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeGuard_RefusesAgeAboveLimit()
        Dim p As New LifeGuard
        Dim f = Host(p, 30)
        Try
            Shown(Sub() p.Age = 61)
            Refused(p, "Invalid Age")
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub MediAssure_FamilyPremium()
        Dim p As New MediAssure
        Dim f = Host(p, 30)
        Try
            ' Premium plan, cover 2 lakh, proposer alone, age 30 (row 12 of MA_PRB_MMG1).
            Assert.Equal("4482", Ctl(p, "txtFinalPremium").Text)
            Assert.Equal(1, ValidThenIllustrate(p, "MediAssure"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifestageWealthII_SumAssuredMultiple()
        Dim p As New LifestageWealthII
        Dim f = Host(p, 30)
        Try
            ' Entry age under 45: ten times the annual premium.
            Assert.Equal("240000", Ctl(p, "txtPODSumAssured").Text)
            Assert.True(ValidThenIllustrate(p, "LSWII") > 0)
        Finally
            f.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub iCareII_PremiumFromRateTable()
        Dim p As New iCareII
        Dim f = Host(p, 30)
        Try
            ' One pay, term 5, sum assured 300000 (band "1"): IcarePremiumrates S/30/5 is 8.568 per
            ' 1000, so 2570.4, which the product's rounding makes 2571.
            Assert.Equal(8.568, CDbl(DbScalar("select [1] from IcarePremiumrates where Type = 'S' and Age = 30 and Term = 5")), 2)
            Assert.Equal("2571", Ctl(p, "txtModalPremium").Text)
            Assert.Equal(1, ValidThenIllustrate(p, "ICII"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub iCareIIAttachment_RefusesPremiumBelowMinimum()
        Dim p As New iCareIIAttachment
        Dim f = Host(p, 30)
        Try
            ' Regular pay, yearly, sum assured 300000: 2376 a year, under the 2400 floor.
            Refused(p, "Your Annual Premium cannot be less than Rs. 2400")
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub iCareIIAttachment_EbiWritesTheIllustrationRow()
        Dim p As New iCareIIAttachment
        Dim f = Host(p, 30)
        Try
            ' Sum assured 10 lakh lifts the yearly premium over the 2400 floor; the row fills the
            ' 18 columns of ICII, the combined premium in the 17th.
            Ctl(p, "txtPODSumAssured").Text = "1000000"
            Shown(Sub() GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(p, "txtPODSumAssured"), {EventArgs.Empty}))
            Assert.Equal(1, ValidThenIllustrate(p, "ICII"))
            Assert.Equal(CLng(Ctl(p, "txtCombinedPrem").Text), CLng(DbScalar("select C17 from ICII")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub iProtect_PremiumFromRateTable()
        Dim p As New iProtect
        Dim f = Host(p, 30)
        Try
            ' Male, tobacco user, term 10, sum assured 10 lakh: 2.5 per 1000.
            Assert.Equal(2.5, CDbl(DbScalar("select PREMIUM from iProtectPremiumRates where SAMAX >= 1000 and GENDER = 1 and AGE = 30 and TERM = 10 and TOBACCO = 1 order by SAMAX")), 3)
            Assert.Equal("2500", Ctl(p, "txtModalPremium").Text)
            Assert.Equal(1, ValidThenIllustrate(p, "ICII"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LoanProtect_PremiumFromRateTable()
        Dim p As New LoanProtect
        Dim f = Host(p, 30)
        Try
            ' Mortgage loan, one pay, term 5, male, fixed cover, 5 lakh (band 1): key L05MF1, age 30.
            Dim rate = CDbl(DbScalar("select [30] from lpPremRate where key = 'L05MF1'"))
            Assert.Equal(Math.Round(rate * 500), CDbl(Ctl(p, "txtPremInst").Text))
            Assert.True(ValidThenIllustrate(p, "LP") > 0)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeTimePremier_SumAssuredAndIllustration()
        Dim p As New LifeTimePremier
        Dim f = Host(p, 30)
        Try
            Assert.Equal("200000", Ctl(p, "txtPODSumAssured").Text)
            ' Two rows a year (one per scenario) over the 10-year term.
            Assert.Equal(20, ValidThenIllustrate(p, "LTPR"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeLinkPensionSP_RefusesAgeBelowMinimum()
        Dim p As New LifeLinkPensionSP
        Dim f = Host(p, 30)
        Try
            Refused(p, "Invalid Age, valid range is 35 - 70")
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub MoneyBackSolution_SavedAndLoadedBack()
        Dim p As New MoneyBackSolution
        Dim f = Host(p, 30)
        Try
            p.AppNo = "90000001"
            p.InsertApplicantData("PQS")
            ' Two plans of the combo: the unit-linked one and the traditional one.
            Assert.Equal(2, CInt(DbScalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = '90000001'")))
            Assert.Equal(1, CInt(DbScalar("select count(*) from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '90000001'")))
            Ctl(p, "txtPODModalPremium").Text = "1"
            p.LoadDataonProduct("90000001")
            Assert.Equal("90000", Ctl(p, "txtPODModalPremium").Text)
            Assert.Equal("Yearly", Ctl(p, "cmbPODPaymentMode").Text)
        Finally
            f.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub IncomePlan_PremiumFromIncome()
        Dim p As New IncomePlan
        Dim f = Host(p, 30)
        Try
            ' Future plan, 5 x single premium cover, policy term 10, yearly income 100000 (band 3):
            ' IP_F510A3 at age 30, reference-rate step 14 (8.6%), times the income.
            Dim factor As Double = New EBIParameters().getValueLookUp("IP_F510A3", 14, 30)
            Assert.Equal(Math.Round(factor * 100000), CDbl(Ctl(p, "txtSinglePremium").Text))
            Assert.True(ValidThenIllustrate(p, "IP") > 0)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeStageAssure_RefusesUnsustainableSumAssured()
        Dim p As New LifeStageAssure
        Dim f = Host(p, 30)
        Try
            ' Term 15 at age 30 sustains at most 31 times the annual premium of 10000.
            Dim limit As Double = New EBIParameters().getValueLookUp("LSA_SustainabilityMatrix", 2, 30)
            Ctl(p, "txtPODSumAssured").Text = CStr(10000 * limit + 1000)
            Refused(p, "Sum Assured is not sustainable")
            Ctl(p, "txtPODSumAssured").Text = CStr(10000 * limit)
            Assert.True(ValidThenIllustrate(p, "LSA") > 0)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeLinkWealthSP_SumAssuredAndIllustration()
        Dim p As New LifeLinkWealthSP
        Dim f = Host(p, 30)
        Try
            ' 125% of the single premium of 40000.
            Assert.Equal("50000", Ctl(p, "txtPODSA").Text)
            Assert.Equal(20, ValidThenIllustrate(p, "LLW"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeLinkSuperPension_Illustration()
        Dim p As New LifeLinkSuperPension
        Dim f = Host(p, 30)
        Try
            Assert.True(ValidThenIllustrate(p, "LLSP") > 0)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeStageRPPension_Illustration()
        Dim p As New LifeStageRPPension
        Dim f = Host(p, 30)
        Try
            Assert.True(ValidThenIllustrate(p, "LSP") > 0)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub InstallmentBasedSolution_FundAllocationAndIllustration()
        Dim p As New InstallmentBasedSolution With {.Name = "InstallmentBasedSolution"}
        Dim f = Host(p, 30)
        Try
            Refused(p, "Please enter Fund Allocation")
            ' All of the premium to the multi-cap balanced fund.
            Ctl(p, "txtFRDBalance").Text = "100"
            Assert.True(PdfWritten(p))
        Finally
            f.Dispose()
        End Try
    End Sub
    ' Runs the illustration of a product that writes its own PDF and then opens it; returns whether
    ' a PDF of the screen was written. Opening needs a PDF viewer, which the test machine lacks
    ' (Process.Start then fails with Win32Exception after the file is written).
    Private Shared Function PdfWritten(p As Product) As Boolean
        Dim folder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PDFs")
        Dim before As New HashSet(Of String)(If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder), New String() {}))
        Dim ok As Boolean
        Assert.Empty(Shown(Sub() ok = p.ValidateInputData()))
        Assert.True(ok)
        Shown(Sub()
                  Try
                      p.EBI_Generate()
                  Catch ex As ComponentModel.Win32Exception
                  End Try
              End Sub)
        Return IO.Directory.GetFiles(folder, p.Name & "_EBI_*.pdf").Any(Function(x) Not before.Contains(x) AndAlso New IO.FileInfo(x).Length > 0)
    End Function

    <Fact>
    Public Sub IncomeForever_IllustrationPdf()
        Dim p As New IncomeForever With {.Name = "IncomeForever"}
        Dim f = Host(p, 30)
        Try
            Assert.Equal("50000", Ctl(p, "txtPODModalPremium").Text)
            Assert.True(PdfWritten(p))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub IncomeForever_RefusesAgeBelow25()
        Dim p As New IncomeForever
        Dim f = Host(p, 30)
        Try
            Shown(Sub() p.Age = 24)
            Refused(p, "Minimum age should be 25")
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub IncomeForever2_IllustrationPdf()
        Dim p As New IncomeForever2 With {.Name = "IncomeForever2"}
        Dim f = Host(p, 30)
        Try
            Assert.True(PdfWritten(p))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub MoneyBackSolution_IllustrationPdf()
        Dim p As New MoneyBackSolution With {.Name = "MoneyBackSolution"}
        Dim f = Host(p, 30)
        Try
            ' Sum assured is the chosen multiple (10) of the annual premium.
            Assert.Equal("900000", Ctl(p, "txtSumAssured").Text)
            Assert.True(PdfWritten(p))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub MultipleWealthBuilder_IllustrationPdf()
        Dim p As New MultipleWealthBuilder With {.Name = "MultipleWealthBuilder"}
        Dim f = Host(p, 30)
        Try
            Assert.True(PdfWritten(p))
        Finally
            f.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub MediAssure_WritesProductRow()
        Dim p As New MediAssure
        Dim f = Host(p, 30)
        Try
            ' The request template the insta-quote fills (two empty product rows).
            Dim ds As New DataSet
            ds.ReadXml(LAProducts.dbUtility.getWorkingFolderPath() & "Sample.xml")
            Dim t = ds.Tables("products")
            t.Clear()
            p.WriteProductData(ds, 2, 1)
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("T19", t.Rows(0)("productCode"))
            Assert.Equal("2", t.Rows(0)("products_Id"))
            Assert.Equal("200000", t.Rows(0)("basePlanSumAssured"))
            ' The modal premium carries the service tax and cess.
            Assert.Equal("5036", t.Rows(0)("modalPremium"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub MediAssure_LoadsSavedPlan()
        Dim p As New MediAssure
        Dim f = Host(p, 30)
        Try
            ' ExecuteNonSql runs every statement but the array's last slot.
            Call New LAProducts.DBSQL().ExecuteNonSql(New String() {"Delete from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = 'MA90000002'", _
                "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, APPLICATION_NUMBER, PROD_SEQUENCE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, POLICY_COMMENCE_DATE, MA_SPOUSE, MA_SPOUSENAME, MA_SPOUSEGENDER, MA_SPOUSEDOB, MA_SPOUSEAGE, MA_CHILD1, MA_CHILD1NAME, MA_CHILD1GENDER, MA_CHILD1DOB, MA_CHILD1AGE, MA_CHILD2, MA_CHILD2NAME, MA_CHILD2GENDER, MA_CHILD2DOB, MA_CHILD2AGE, MA_CHILD3, MA_CHILD3NAME, MA_CHILD3GENDER, MA_CHILD3DOB, MA_CHILD3AGE, MA_GOLDSILVER, MA_ZONE, BASEPREMIUM, SERVICETAX, EDUCESS, PREMIUM_AMT, TOTAL_FIRST_PREMIUM, ADDRESS_PROOF, IDENTITY_PROOF, INCOME_PROOF, MICR_CODE, PIN_CODE, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, EBI_PROOF, HT_WT, NOM_AP, PAN, ECSCITY_UI) " & _
                "values ('90000002', 'MA90000002', 1, 'MediAssure', 'Yearly', 500000, 3, '2026-12-01', 0, 'Test Person', '', '', 0, 1, 'Kid', 'Female', '2019-05-12', 7, 0, '', '', '', 0, 0, '', '', '', 0, 'Classic', 'False', 4482, 498, 56, 5036, 5036, '', '', '', '123456789', '400001', 0, '', 'Submitted', 'Not Submitted', 'Not Submitted', 'PAN', '')", ""})
            p.LoadDataonProduct("MA90000002")
            Assert.Equal("90000002", CStr(p.AppNo))
            Assert.Equal("500000", Ctl(p, "cmbPODNoOfUnits").Text)
            Assert.Equal("Classic", Ctl(p, "cboSilverGold").Text)
            Assert.True(CType(Ctl(p, "chkChild1"), CheckBox).Checked)
            Assert.Equal("Kid", Ctl(p, "txtChild1").Text)
            Assert.Equal("Female", Ctl(p, "cmbChild1Gender").Text)
            Assert.False(CType(Ctl(p, "chkChild2"), CheckBox).Checked)
            Assert.True(CBool(p.IsSignedBI))
            Assert.True(CBool(p.IsPan))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub LifeLinkPensionSP_Illustration()
        Dim p As New LifeLinkPensionSP
        Dim f = Host(p, 45)
        Try
            Assert.True(ValidThenIllustrate(p, "LLPSP") > 0)
        Finally
            f.Dispose()
        End Try
    End Sub
    ' frmProduct as FrmMain's product or combo pick opens it (the expiry check keeps FrmMain's lists
    ' closed, so the test starts where its handlers do), with its own sample proposer.
    Private Shared Function OpenInFrmProduct(productName As String, prodType As String) As Global.LoginAssistant.frmProduct
        ' The shared state the screens keep (login details, base payment mode, load flag) starts
        ' as a fresh program has it.
        Using fresh As New iAssure
            fresh.ClearLADetails()
            fresh.LoadEXE = False
            fresh.ServiceTaxNotApplicable = False
            fresh.DistanceMarket = False
        End Using
        Product.BaseProdPaymentMode = ""
        Dim frm As New Global.LoginAssistant.frmProduct()
        frm.Tag = "New"
        frm.ProdType = prodType
        frm.LoadProduct(productName, 1, True, "")
        frm.SetDefault()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' Every product of the group, picked by its name in the Product table, opens in frmProduct:
    ' getObject hands out the screen that sits on the form under that name, with its lists
    ' filled. (Its checks, premium and illustration are the tests above, on the screen alone.)
    <Theory>
    <InlineData("iAssure Single Premium", "products")>
    <InlineData("iCare II", "products")>
    <InlineData("Immediate Annuity", "products")>
    <InlineData("Income Plan", "products")>
    <InlineData("iProtect", "products")>
    <InlineData("LifeGuard", "products")>
    <InlineData("LifeLink Pension SP", "products")>
    <InlineData("LifeLink Super Pension", "products")>
    <InlineData("LifeLink Wealth SP", "products")>
    <InlineData("Life Stage Assure", "products")>
    <InlineData("Life Stage Pension", "products")>
    <InlineData("LifeStage WealthII", "products")>
    <InlineData("Life Time Premier", "products")>
    <InlineData("LoanProtect", "products")>
    <InlineData("MediAssure", "products")>
    <InlineData("Income Forever Solution", "combo")>
    <InlineData("Installment Based Savings Solution", "combo")>
    <InlineData("Money Back Solution", "combo")>
    <InlineData("Systematic Income Solution", "combo")>
    Public Sub OpensFromFrmProduct(productName As String, prodType As String)
        Using New MessageCatcher
            Dim frm = OpenInFrmProduct(productName, prodType)
            Try
                Dim p = CType(frm.getObject(productName, "", ""), Product)
                Assert.NotNull(p)
                Assert.Same(p, frm.Controls(productName))
                Assert.True(p.Visible)
                Dim lists = p.Controls.Find("cmbLAAddressProof", True)
                Assert.True(lists.Length = 0 OrElse CType(lists(0), ComboBox).Items.Count > 0)
            Finally
                ' Let go without FrmMain's closing round (the test opened no FrmMain); the shared
                ' login details are cleared as that round does.
                CType(frm.getObject(productName, "", ""), Product).ClearLADetails()
                frm.Dispose()
            End Try
        End Using
    End Sub
    ' The unit-linked screens open the top-up screen with the policy years to choose from (1 up to
    ' the term).
    <Theory>
    <InlineData("LifestageWealthII", 30, "btntopup")>
    <InlineData("LifeTimePremier", 30, "btnTopUp")>
    <InlineData("LifeLinkSuperPension", 30, "btnTopUp")>
    <InlineData("LifeLinkWealthSP", 30, "btnTopUp")>
    <InlineData("LifeStageRPPension", 30, "btnTopUp")>
    Public Sub TopUpScreenOpensWithPolicyYears(className As String, age As Integer, button As String)
        Dim p = CType(Activator.CreateInstance(GetType(Product).Assembly.GetType("LAProducts." & className)), Product)
        Dim f = Host(p, age)
        Try
            Dim years As New List(Of Object)
            Dim tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     For Each fm In Application.OpenForms.OfType(Of frmTopUpNew)().ToList()
                                         years.AddRange(fm.GetRequiredTopUp_YearCombo(1).Items.Cast(Of Object)())
                                         fm.Close()
                                     Next
                                 End Sub
            tmr.Start()
            Shown(Sub() CType(Ctl(p, button), Button).PerformClick())
            tmr.Stop()
            Assert.NotEmpty(years)
            Assert.Equal("1", CStr(years(0)))
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
