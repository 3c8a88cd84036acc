Imports LAProducts
Imports LoginAssistant

' Product screens of group 3 (I to M), each opened as FrmMain opens it (frmProduct, LoadProduct,
' SetDefault, the screen frmProduct's getObject hands out); message boxes are caught and closed so
' a refused input can be checked by its text.
Public Class ProductsGroup3Tests

    ' FrmMain and the frmProduct it opened, with the product screen under test.
    Private Class Session
        Implements IDisposable
        Public ReadOnly Main As New FrmMain()
        Public ReadOnly Frm As New frmProduct()
        Public P As Product
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The life-assured section is shared by all screens; the next test starts afresh.
            If P IsNot Nothing Then P.ClearLADetails()
            Frm.Dispose()
            Main.Dispose()
        End Sub
    End Class

    ' The names the Product table lists the screens under, and the list each one is in.
    ' iCareIIAttachment is reached from a product of the product list (LoanProtect here) by
    ' frmProduct's iCare II choice "Yes".
    Private Shared ReadOnly ProductNames As New Dictionary(Of String, String()) From {
        {"iAssure", {"iAssure Single Premium", "products"}},
        {"iCareII", {"iCare II", "products"}},
        {"iCareIIAttachment", {"LoanProtect", "products"}},
        {"ImmediateAnnuity", {"Immediate Annuity", "products"}},
        {"IncomePlan", {"Income Plan", "products"}},
        {"iProtect", {"iProtect", "products"}},
        {"LifeGuard", {"LifeGuard", "products"}},
        {"LifeLinkPensionSP", {"LifeLink Pension SP", "products"}},
        {"LifeLinkSuperPension", {"LifeLink Super Pension", "products"}},
        {"LifeLinkWealthSP", {"LifeLink Wealth SP", "products"}},
        {"LifeStageAssure", {"Life Stage Assure", "products"}},
        {"LifeStageRPPension", {"Life Stage Pension", "products"}},
        {"LifestageWealthII", {"LifeStage WealthII", "products"}},
        {"LifeTimePremier", {"Life Time Premier", "products"}},
        {"LoanProtect", {"LoanProtect", "products"}},
        {"MediAssure", {"MediAssure", "products"}},
        {"IncomeForever", {"Income Forever Solution", "combo"}},
        {"InstallmentBasedSolution", {"Installment Based Savings Solution", "combo"}},
        {"MoneyBackSolution", {"Money Back Solution", "combo"}},
        {"MultipleWealthBuilder", {"Systematic Income Solution", "combo"}},
        {"CashAdvantage", {"Cash Advantage", "products"}}
    }

    ' A product screen opened as FrmMain's product list ("products") or iSolutions list ("combo")
    ' opens it: frmProduct with Tag "New", LoadProduct, objfMain, SetDefault, Show. The proposer
    ' (Test Person, male as SetDefault leaves him) is then born `age` years ago, chosen in
    ' frmProduct's date of birth lists.
    Private Shared Function Host(className As String, age As Integer) As Session
        Dim name = ProductNames(className)
        Dim s As New Session
        Using New MessageCatcher
            s.Main.Show()
            Application.DoEvents()
            s.Frm.Tag = "New"
            s.Frm.ProdType = name(1)
            s.Frm.LoadProduct(name(0), 1, True, "")
            s.Frm.objfMain = s.Main
            s.Frm.SetDefault()
            s.Frm.Show()
            Application.DoEvents()
            Ctl(s.Frm, "txtPDFirstName").Text = "Test"
            Ctl(s.Frm, "txtPDLastName").Text = "Person"
            Born(s.Frm, age)
            If className = "iCareIIAttachment" Then
                CType(Ctl(s.Frm, "cmbIsIcareii"), ComboBox).Text = "Yes"
                Application.DoEvents()
                s.P = s.Frm.icare2A
            Else
                s.P = CType(s.Frm.getObject(name(0), "", ""), Product)
            End If
        End Using
        Assert.Equal(age, CInt(s.P.Age))
        Return s
    End Function

    ' Chooses the date of birth of a proposer aged `age` in frmProduct's lists, as the user does.
    Private Shared Sub Born(frm As Form, age As Integer)
        Dim d = Date.Today.AddYears(-age).AddDays(-10)
        CType(Ctl(frm, "cmbPDYear"), ComboBox).Text = d.Year.ToString()
        CType(Ctl(frm, "cmbPDMonth"), ComboBox).Text = d.Month.ToString()
        CType(Ctl(frm, "cmbPDDay"), ComboBox).Text = d.Day.ToString()
        Application.DoEvents()
    End Sub

    ' Runs body on its own thread with the screen of T opened in frmProduct for a proposer of age.
    Private Shared Sub Run(Of T As Product)(age As Integer, body As Action(Of T))
        OnOwnThread(Sub()
                        Using s = Host(GetType(T).Name, age)
                            body(CType(s.P, T))
                        End Using
                    End Sub)
    End Sub

    ' Runs a step with message boxes caught; returns what was shown.
    Private Shared Function Shown(a As Action) As List(Of String)
        Using mc As New MessageCatcher
            a()
            Application.DoEvents()
            Return mc.Seen
        End Using
    End Function

    ' Sets a control's text as a user would, then leaves it (its Validated handlers run).
    Private Shared Sub Enter(p As Control, name As String, text As String)
        Shown(Sub()
                  Ctl(p, name).Text = text
                  Application.DoEvents()
                  GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(p, name), {EventArgs.Empty})
              End Sub)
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

    ' Runs the illustration of a product that writes its own PDF (named after the screen) and then
    ' opens it; returns whether the PDF was written. Opening needs a PDF viewer, which the test machine lacks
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

    ' Print quotation and save, as frmProduct does it for an application number (the login
    ' section's values handed to the screen): the Sample.xml set goes through the rules-engine
    ' stand-in, InsertApplicantData("PQS") saves the rows, and the screen opened afresh in a new
    ' frmProduct loads them back by the application number the engine gave.
    Private Shared Function SaveAndReload(p As Product, ByRef again As Product) As Session
        DbScalar("delete from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")
        Using mc As New MessageCatcher
            p.AppNo = "12345678"
            p.MicrCode = "400002003"
            p.PinCode = "400001"
            p.TotalFPD = 50000
            p.PayModeFPD = "Cheque"
            p.AddressPhotoProof = "Aadhaar Card"
            p.IdentityProof = "Aadhaar Card"
            p.IncomeProof = "Bank Statement - 6 Months"
            Assert.True(p.ValidateInputData())
            p.GenerateQPE(False)
            p.InsertApplicantData("PQS", 1)
            Assert.Empty(mc.Seen)
        End Using
        Dim appNumber As String = CStr(DbScalar("select APPLICATION_NUMBER from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678' and PROD_SEQUENCE=1"))
        Dim s = Host(p.GetType().Name, CInt(p.Age))
        again = s.P
        Dim fresh = again
        Assert.Empty(Shown(Sub() fresh.LoadDataonProduct(appNumber)))
        Assert.Equal("400002003", CStr(again.MicrCode))
        Return s
    End Function

    ' ScreenTestSupport's PrintAndRetrieve: no message while printing, the rows saved and no error
    ' in the screens' loads (the checks they run on the proposer show messages not looked at here).
    ' Returns the screen of the frmProduct the retrieve opened (`opened`).
    Private Shared Function PrintAndRetrieve(s As Session, ByRef opened As frmProduct) As Product
        Dim r = ScreenTestSupport.PrintAndRetrieve(s.Frm, "12345678")
        opened = r.Frm
        Assert.Empty(r.Printed)
        Assert.True(CInt(DbScalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")) > 0)
        Assert.Empty(r.Errors)
        Return CType(opened.getObject(ProductNames(s.P.GetType().Name)(0), "", ""), Product)
    End Function

    <Fact>
    Public Sub iAssure_SumAssuredAndIllustration()
        Run(Of iAssure)(30, Sub(p)
                                ' Default single premium 40000 at the 125% cover option: sum assured 50000.
                                Assert.Equal("50000", Ctl(p, "txtPODSA").Text)
                                Assert.Equal(5, ValidThenIllustrate(p, "iAssure"))
                            End Sub)
    End Sub

    <Fact>
    Public Sub iAssure_RefusesAgeAboveLimit()
        Run(Of iAssure)(61, Sub(p) Refused(p, "Invalid Age, valid age 18 to 60"))
    End Sub

    <Fact>
    Public Sub ImmediateAnnuity_AnnuityFromPurchasePrice()
        Run(Of ImmediateAnnuity)(55, Sub(p)
                                         ' Life annuity without return of purchase price, yearly: IARate LTI_Yearly_12 for age 55,
                                         ' column 2, is the price of 1000 a year, so 200000 buys 200000 / price * 1000.
                                         Dim price = CDbl(DbScalar("select LTI_Yearly_12_2 from IARate where age = 55"))
                                         Assert.Equal(Math.Round(200000 / price * 1000), CDbl(Ctl(p, "txtPODAnnuityAmount").Text), 0)
                                         Assert.Equal(1, ValidThenIllustrate(p, "IA"))
                                         ' 30/360 year fraction: 15 Mar to 10 Jun of one year is 85 days; of the next year, 445.
                                         Assert.Equal(85 / 360, p.YearFRAC(#3/15/2015#, #6/10/2015#, "Male"), 6)
                                         Assert.Equal(445 / 360, p.YearFRAC(#3/15/2015#, #6/10/2016#, "Male"), 6)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub ImmediateAnnuity_PurchasePriceFromAnnuity()
        Run(Of ImmediateAnnuity)(55, Sub(p)
                                         ' Calculate Purchase Price: an annuity of 20000 a year costs 20000 / 1000 times the
                                         ' price of 1000 a year; the illustration row carries both.
                                         Dim price = CDbl(DbScalar("select LTI_Yearly_12_2 from IARate where age = 55"))
                                         Shown(Sub() CType(Ctl(p, "RdAnnuity"), RadioButton).Checked = True)
                                         Enter(p, "txtPODAnnuityAmount", "20000")
                                         Assert.Equal(20 * price, CDbl(Ctl(p, "txtPODPurchasePrice").Text), 0)
                                         Assert.Equal(1, ValidThenIllustrate(p, "IA"))
                                         Assert.Equal(Ctl(p, "txtPODPurchasePrice").Text, CStr(DbScalar("select C7 from IA")))
                                         Assert.Equal("20000", CStr(DbScalar("select C8 from IA")))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub ImmediateAnnuity_RefusesAgeBelowMinimum()
        Run(Of ImmediateAnnuity)(35, Sub(p) Refused(p, "Age should be between 40 and 100"))
    End Sub

    <Fact>
    Public Sub LifeGuard_PremiumFromRateTable()
        Run(Of LifeGuard)(30, Sub(p)
                                  ' Return-of-premium plan, sum assured 2550000, term 5, yearly: rate 0.9 e^(0.065*12) (1 + 5/40)
                                  ' x 1.6 per 1000, less the 0.2 volume discount of the 25 lakh band.
                                  Dim rate = Math.Round(1.6 * 0.9 * Math.Exp(0.065 * 12) * (1 + 5 / 40.0), 4)
                                  Assert.Equal(Math.Round(2550000 * (rate - 0.2) / 1000), CDbl(Ctl(p, "txtPremInst").Text))
                                  Assert.Equal(5, ValidThenIllustrate(p, "LG"))
                              End Sub)
    End Sub

    <Fact>
    Public Sub LifeGuard_RefusesAgeAboveLimit()
        Run(Of LifeGuard)(61, Sub(p) Refused(p, "Invalid Age"))
    End Sub

    <Fact>
    Public Sub MediAssure_FamilyPremium()
        Run(Of MediAssure)(30, Sub(p)
                                   ' Premium plan, cover 2 lakh, proposer alone, age 30 (row 12 of MA_PRB_MMG1).
                                   Assert.Equal("4482", Ctl(p, "txtFinalPremium").Text)
                                   Assert.Equal(1, ValidThenIllustrate(p, "MediAssure"))
                               End Sub)
    End Sub

    <Fact>
    Public Sub MediAssure_RefusesAgeAboveMaximum()
        Run(Of MediAssure)(66, Sub(p) Refused(p, "Max Applicant age should be 65 years"))
    End Sub

    <Fact>
    Public Sub LifestageWealthII_SumAssuredMultiple()
        Run(Of LifestageWealthII)(30, Sub(p)
                                          ' Entry age under 45: ten times the annual premium.
                                          Assert.Equal("240000", Ctl(p, "txtPODSumAssured").Text)
                                          Assert.True(ValidThenIllustrate(p, "LSWII") > 0)
                                      End Sub)
    End Sub

    <Fact>
    Public Sub LifestageWealthII_RefusesAgeAboveMaximum()
        Run(Of LifestageWealthII)(61, Sub(p) Refused(p, "Invalid Age, valid range 7-60"))
    End Sub

    ' Added as a further product (its own products row), limited pay 5: the maturity age is the
    ' entry age plus the policy term, not the paying term.
    <Fact>
    Public Sub LifestageWealthII_AddedProductRowMaturityAge()
        Run(Of LifestageWealthII)(30, Sub(p)
                                          Shown(Sub() CType(Ctl(p, "CmbPPo"), ComboBox).SelectedIndex = 1)
                                          Assert.Equal("5", Ctl(p, "cmbPODTermOfIllustration").Text)
                                          Dim term = CInt(Ctl(p, "cmbTerm").Text)
                                          Assert.NotEqual(5, term)
                                          Dim ds As New DataSet
                                          ds.ReadXml(LAProducts.dbUtility.getWorkingFolderPath() & "Sample.xml")
                                          Dim t = ds.Tables("products")
                                          t.Clear()
                                          p.WriteProductData(ds, 2, 1)
                                          Assert.Equal(CStr(30 + term), CStr(t.Rows(0)("productMaturityAge")))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub iCareII_PremiumFromRateTable()
        Run(Of iCareII)(30, Sub(p)
                                ' One pay, term 5, sum assured 300000 (band "1"): IcarePremiumrates S/30/5 is 8.568 per
                                ' 1000, so 2570.4, which the product's rounding makes 2571.
                                Assert.Equal(8.568, CDbl(DbScalar("select [1] from IcarePremiumrates where Type = 'S' and Age = 30 and Term = 5")), 2)
                                Assert.Equal("2571", Ctl(p, "txtModalPremium").Text)
                                Assert.Equal(1, ValidThenIllustrate(p, "ICII"))
                            End Sub)
    End Sub

    ' The iCare screens check the age as it is chosen in frmProduct (their upfront validation).
    <Fact>
    Public Sub iCareII_RefusesAgeAboveMaximum()
        Run(Of iCareII)(30, Sub(p) Assert.Contains("iCare II|Applicant age cannot be more than 60", Shown(Sub() Born(p.FindForm(), 61))))
    End Sub

    <Fact>
    Public Sub iProtect_RefusesAgeAboveMaximum()
        Run(Of iProtect)(30, Sub(p) Assert.Contains("iProtect|Applicant age cannot be more than 55", Shown(Sub() Born(p.FindForm(), 56))))
    End Sub

    <Fact>
    Public Sub iCareIIAttachment_RefusesPremiumBelowMinimum()
        Run(Of iCareIIAttachment)(30, Sub(p)
                                          ' Regular pay, yearly, sum assured 300000: 2376 a year, under the 2400 floor.
                                          Refused(p, "Your Annual Premium cannot be less than Rs. 2400")
                                      End Sub)
    End Sub

    <Fact>
    Public Sub iCareIIAttachment_EbiWritesTheIllustrationRow()
        Run(Of iCareIIAttachment)(30, Sub(p)
                                          ' Sum assured 10 lakh lifts the yearly premium over the 2400 floor; the row fills the
                                          ' 18 columns of ICII, the combined premium in the 17th.
                                          Enter(p, "txtPODSumAssured", "1000000")
                                          Assert.Equal(1, ValidThenIllustrate(p, "ICII"))
                                          Assert.Equal(CLng(Ctl(p, "txtCombinedPrem").Text), CLng(DbScalar("select C17 from ICII")))
                                      End Sub)
    End Sub

    ' A surname with an apostrophe is saved as typed (the customer row's insert doubles it).
    <Fact>
    Public Sub iCareIIAttachment_SavesSurnameWithApostrophe()
        OnOwnThread(Sub()
                        Using s = Host("iCareIIAttachment", 30)
                            Ctl(s.Frm, "txtPDLastName").Text = "D'Souza"
                            Enter(s.P, "txtPODSumAssured", "1000000")
                            Dim again As Product = Nothing
                            Using SaveAndReload(s.P, again)
                                Assert.Equal("D'Souza", CStr(DbScalar("select LAST_NAME from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='12345678'")))
                            End Using
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub iProtect_PremiumFromRateTable()
        Run(Of iProtect)(30, Sub(p)
                                 ' Male, tobacco user, term 10, sum assured 10 lakh: 2.5 per 1000.
                                 Assert.Equal(2.5, CDbl(DbScalar("select PREMIUM from iProtectPremiumRates where SAMAX >= 1000 and GENDER = 1 and AGE = 30 and TERM = 10 and TOBACCO = 1 order by SAMAX")), 3)
                                 Assert.Equal("2500", Ctl(p, "txtModalPremium").Text)
                                 Assert.Equal(1, ValidThenIllustrate(p, "ICII"))
                             End Sub)
    End Sub

    <Fact>
    Public Sub LoanProtect_PremiumFromRateTable()
        Run(Of LoanProtect)(30, Sub(p)
                                    ' Mortgage loan, one pay, term 5, male, fixed cover, 5 lakh (band 1): key L05MF1, age 30.
                                    Dim rate = CDbl(DbScalar("select [30] from lpPremRate where key = 'L05MF1'"))
                                    Assert.Equal(Math.Round(rate * 500), CDbl(Ctl(p, "txtPremInst").Text))
                                    Assert.True(ValidThenIllustrate(p, "LP") > 0)
                                    ' The illustration's premium column (C8) is the premium on screen.
                                    Assert.Equal(CDbl(Ctl(p, "txtPremInst").Text), CDbl(DbScalar("select C8 from LP where C1 = '1'")))
                                End Sub)
    End Sub

    <Fact>
    Public Sub LoanProtect_RefusesAgeAboveMaximum()
        Run(Of LoanProtect)(66, Sub(p) Refused(p, "Maximum Age should be 65 Years."))
    End Sub

    ' Saved on a machine whose dates are written day first: the birth date keeps its day and month.
    <Fact>
    Public Sub LoanProtect_SavesBirthDateOnDayFirstMachine()
        Run(Of LoanProtect)(30, Sub(p)
                                    Dim born As New Date(Date.Today.Year - 31, 3, 5)
                                    Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                                    Try
                                        p.DateOfBirth = born
                                        Dim again As Product = Nothing
                                        Using SaveAndReload(p, again)
                                        End Using
                                    Finally
                                        Threading.Thread.CurrentThread.CurrentCulture = culture
                                    End Try
                                    Assert.Equal(born, CDate(DbScalar("select DOB from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='12345678'")))
                                End Sub)
    End Sub

    <Fact>
    Public Sub LifeTimePremier_SumAssuredAndIllustration()
        Run(Of LifeTimePremier)(30, Sub(p)
                                        Assert.Equal("200000", Ctl(p, "txtPODSumAssured").Text)
                                        ' Two rows a year (one per scenario) over the 10-year term.
                                        Assert.Equal(20, ValidThenIllustrate(p, "LTPR"))
                                    End Sub)
    End Sub

    <Fact>
    Public Sub LifeTimePremier_RefusesAgeAboveMaximum()
        Run(Of LifeTimePremier)(66, Sub(p) Refused(p, "Max age at entry is 65"))
    End Sub

    <Fact>
    Public Sub LifeLinkPensionSP_RefusesAgeBelowMinimum()
        Run(Of LifeLinkPensionSP)(30, Sub(p) Refused(p, "Invalid Age, valid range is 35 - 70"))
    End Sub

    <Fact>
    Public Sub LifeLinkPensionSP_Illustration()
        Run(Of LifeLinkPensionSP)(45, Sub(p) Assert.True(ValidThenIllustrate(p, "LLPSP") > 0))
    End Sub

    ' The yearly total of charges (C11) is stored for both scenarios; the first year carries the
    ' premium allocation and policy administration charges.
    <Fact>
    Public Sub LifeLinkPensionSP_IllustrationStoresTotalCharges()
        Run(Of LifeLinkPensionSP)(45, Sub(p)
                                          Assert.True(ValidThenIllustrate(p, "LLPSP") > 0)
                                          Assert.Equal(2, CInt(DbScalar("select count(*) from LLPSP where C1 = '1' and C11 + 0 > 0")))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub IncomePlan_PremiumFromIncome()
        Run(Of IncomePlan)(30, Sub(p)
                                   ' Future plan, 5 x single premium cover, policy term 10, yearly income 100000 (band 3):
                                   ' IP_F510A3 at age 30, reference-rate step 14 (8.6%), times the income.
                                   Dim factor As Double = New EBIParameters().getValueLookUp("IP_F510A3", 14, 30)
                                   Assert.Equal(Math.Round(factor * 100000), CDbl(Ctl(p, "txtSinglePremium").Text))
                                   Assert.True(ValidThenIllustrate(p, "IP") > 0)
                               End Sub)
    End Sub

    <Fact>
    Public Sub IncomePlan_RefusesAgeAboveMaximum()
        Run(Of IncomePlan)(46, Sub(p) Refused(p, "The minimum age at entry is 7 Years and the maximum age of entry is 45 Years"))
    End Sub

    <Fact>
    Public Sub LifeStageAssure_RefusesUnsustainableSumAssured()
        Run(Of LifeStageAssure)(30, Sub(p)
                                        ' Term 15 at age 30 sustains at most 31 times the annual premium of 10000.
                                        Dim limit As Double = New EBIParameters().getValueLookUp("LSA_SustainabilityMatrix", 2, 30)
                                        Ctl(p, "txtPODSumAssured").Text = CStr(10000 * limit + 1000)
                                        Refused(p, "Sum Assured is not sustainable")
                                        Ctl(p, "txtPODSumAssured").Text = CStr(10000 * limit)
                                        Assert.True(ValidThenIllustrate(p, "LSA") > 0)
                                    End Sub)
    End Sub

    <Fact>
    Public Sub LifeLinkWealthSP_SumAssuredAndIllustration()
        Run(Of LifeLinkWealthSP)(30, Sub(p)
                                         ' The default single premium of 40000 is allowed (LLW_MinAP): leaving the box keeps it.
                                         Enter(p, "txtPODSinglePremium", "40000")
                                         Assert.Equal("40000", Ctl(p, "txtPODSinglePremium").Text)
                                         ' 125% of the single premium of 40000.
                                         Assert.Equal("50000", Ctl(p, "txtPODSA").Text)
                                         Assert.Equal(20, ValidThenIllustrate(p, "LLW"))
                                     End Sub)
    End Sub

    <Fact>
    Public Sub LifeLinkWealthSP_RefusesAgeAboveMaximum()
        Run(Of LifeLinkWealthSP)(66, Sub(p) Refused(p, "Invalid Age, valid age 0 to 65"))
    End Sub

    <Fact>
    Public Sub LifeLinkSuperPension_Illustration()
        Run(Of LifeLinkSuperPension)(30, Sub(p) Assert.True(ValidThenIllustrate(p, "LLSP") > 0))
    End Sub

    ' Its premium is checked as it is left (ValidateInputData checks nothing).
    <Fact>
    Public Sub LifeLinkSuperPension_RefusesPremiumBelowMinimum()
        Run(Of LifeLinkSuperPension)(30, Sub(p)
                                             Dim seen = Shown(Sub() Enter(p, "txtPODSinglePremium", "20000"))
                                             Assert.Contains("Life Link Super Pension|Your Premium cannot be less than Rs. 25000.", seen)
                                         End Sub)
    End Sub

    <Fact>
    Public Sub LifeStageRPPension_Illustration()
        Run(Of LifeStageRPPension)(30, Sub(p)
                                           Assert.True(ValidThenIllustrate(p, "LSP") > 0)
                                           ' The 6% scenario (yield in C23) grows less than the 10% one (C24).
                                           Assert.True(CDbl(DbScalar("select C23 from LSP")) < CDbl(DbScalar("select C24 from LSP")))
                                           ' The fund split it reports (C19 to C22) is in percent and adds up to 100.
                                           Assert.Equal(100.0, CDbl(DbScalar("select C19 + C20 + C21 + C22 from LSP")))
                                       End Sub)
    End Sub

    ' Life Stage Assure's illustration reports its life-cycle fund split (C10 to C13) in percent.
    <Fact>
    Public Sub LifeStageAssure_IllustrationReportsTheSplitInPercent()
        Run(Of LifeStageAssure)(30, Sub(p)
                                        Assert.True(ValidThenIllustrate(p, "LSA") > 0)
                                        Assert.Equal(100.0, CDbl(DbScalar("select C10 + C11 + C12 + C13 from LSA")))
                                    End Sub)
    End Sub

    <Fact>
    Public Sub LifeStageRPPension_RefusesAgeAboveMaximum()
        Run(Of LifeStageRPPension)(66, Sub(p) Refused(p, "Invalid Age"))
    End Sub

    <Fact>
    Public Sub InstallmentBasedSolution_FundAllocationAndIllustration()
        Run(Of InstallmentBasedSolution)(30, Sub(p)
                                                 Refused(p, "Please enter Fund Allocation")
                                                 ' All of the premium to the multi-cap balanced fund.
                                                 Ctl(p, "txtFRDBalance").Text = "100"
                                                 Assert.True(PdfWritten(p))
                                             End Sub)
    End Sub

    <Fact>
    Public Sub InstallmentBasedSolution_RefusesAgeAboveMaximum()
        Run(Of InstallmentBasedSolution)(55, Sub(p) Refused(p, "Maximum Age is 54"))
    End Sub

    <Fact>
    Public Sub IncomeForever_IllustrationPdf()
        Run(Of IncomeForever)(30, Sub(p)
                                      Assert.Equal("50000", Ctl(p, "txtPODModalPremium").Text)
                                      Assert.True(PdfWritten(p))
                                  End Sub)
    End Sub

    <Fact>
    Public Sub IncomeForever_RefusesAgeBelow25()
        Run(Of IncomeForever)(24, Sub(p) Refused(p, "Minimum age should be 25"))
    End Sub

    <Fact>
    Public Sub MoneyBackSolution_IllustrationPdf()
        Run(Of MoneyBackSolution)(30, Sub(p)
                                          ' Sum assured is the chosen multiple (10) of the annual premium.
                                          Assert.Equal("900000", Ctl(p, "txtSumAssured").Text)
                                          Assert.True(PdfWritten(p))
                                      End Sub)
    End Sub

    ' The first plan's row, written over the template's first product row, is part AT01, and the
    ' second plan's row that follows it AT02.
    <Fact>
    Public Sub MoneyBackSolution_PlanRowsCarryTheirOwnSubNames()
        Run(Of MoneyBackSolution)(30, Sub(p)
                                          Dim ds As New DataSet
                                          ds.ReadXml(LAProducts.dbUtility.getWorkingFolderPath() & "Sample.xml")
                                          p.WriteProductData(ds, 0, 1)
                                          Dim t = ds.Tables("products")
                                          Assert.Equal("AT01", t.Rows(0)("productSubName"))
                                          Assert.Equal("AT02", t.Rows(t.Rows.Count - 1)("productSubName"))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub MultipleWealthBuilder_IllustrationPdf()
        Run(Of MultipleWealthBuilder)(30, Sub(p) Assert.True(PdfWritten(p)))
    End Sub

    <Fact>
    Public Sub MultipleWealthBuilder_RefusesAgeAboveMaximum()
        Run(Of MultipleWealthBuilder)(61, Sub(p) Refused(p, "Maximum Age is 60"))
    End Sub

    <Fact>
    Public Sub MediAssure_WritesProductRow()
        Run(Of MediAssure)(30, Sub(p)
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
                               End Sub)
    End Sub

    <Fact>
    Public Sub MediAssure_LoadsSavedPlan()
        Run(Of MediAssure)(30, Sub(p)
                                   ' ExecuteNonSql runs every statement but the array's last slot.
                                   Call New LAProducts.DBSQL().ExecuteNonSql(New String() {"Delete from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = 'MA90000002'", _
                                       "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, APPLICATION_NUMBER, PROD_SEQUENCE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, POLICY_COMMENCE_DATE, MA_SPOUSE, MA_SPOUSENAME, MA_SPOUSEGENDER, MA_SPOUSEDOB, MA_SPOUSEAGE, MA_CHILD1, MA_CHILD1NAME, MA_CHILD1GENDER, MA_CHILD1DOB, MA_CHILD1AGE, MA_CHILD2, MA_CHILD2NAME, MA_CHILD2GENDER, MA_CHILD2DOB, MA_CHILD2AGE, MA_CHILD3, MA_CHILD3NAME, MA_CHILD3GENDER, MA_CHILD3DOB, MA_CHILD3AGE, MA_GOLDSILVER, MA_ZONE, BASEPREMIUM, SERVICETAX, EDUCESS, PREMIUM_AMT, TOTAL_FIRST_PREMIUM, ADDRESS_PROOF, IDENTITY_PROOF, INCOME_PROOF, MICR_CODE, PIN_CODE, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, EBI_PROOF, HT_WT, NOM_AP, PAN, ECSCITY_UI) " & _
                                       "values ('90000002', 'MA90000002', 1, 'MediAssure', 'Yearly', 500000, 3, '2026-12-01', 0, 'Test Person', '', '', 0, 1, 'Kid', 'Female', '2019-05-12', 7, 0, '', '', '', 0, 0, '', '', '', 0, 'Classic', 'False', 4482, 498, 56, 5036, 5036, '', '', '', '123456789', '400001', 0, '', 'Submitted', 'Not Submitted', 'Not Submitted', 'PAN', '')", ""})
                                   Shown(Sub() p.LoadDataonProduct("MA90000002"))
                                   Assert.Equal("90000002", CStr(p.AppNo))
                                   Assert.Equal("500000", Ctl(p, "cmbPODNoOfUnits").Text)
                                   Assert.Equal("Classic", Ctl(p, "cboSilverGold").Text)
                                   Assert.True(CType(Ctl(p, "chkChild1"), CheckBox).Checked)
                                   Assert.Equal("Kid", Ctl(p, "txtChild1").Text)
                                   Assert.Equal("Female", Ctl(p, "cmbChild1Gender").Text)
                                   Assert.False(CType(Ctl(p, "chkChild2"), CheckBox).Checked)
                                   Assert.True(CBool(p.IsSignedBI))
                                   Assert.True(CBool(p.IsPan))
                               End Sub)
    End Sub

    ' A saved application comes back: the inputs (control, value, ...) changed from their defaults
    ' before saving (values the fresh screen does not show by itself) are on the screen loaded by
    ' application number. LoanProtect's row is here: through FrmMain's retrieve its load reads the
    ' proposer's gender before frmProduct has handed it over.
    <Theory>
    <InlineData("iAssure", 30, "cmbPODTerm", "10")>
    <InlineData("iAssure", 30, "txtPODTotalFirstPremium", "60000")>
    <InlineData("iCareIIAttachment", 30, "txtPODSumAssured", "1000000")>
    <InlineData("ImmediateAnnuity", 55, "txtPODPurchasePrice", "300000")>
    <InlineData("iProtect", 30, "cmbPODTermofIllustration", "15")>
    <InlineData("LifeGuard", 30, "cmbPODTermofIllustration", "10")>
    <InlineData("LifeLinkPensionSP", 45, "txtPODModalPremium", "300000")>
    <InlineData("LifeLinkSuperPension", 30, "cmbPODVestingAge", "50")>
    <InlineData("LifeLinkWealthSP", 30, "cmbPODTerm", "20")>
    <InlineData("LifeStageAssure", 30, "txtPODModalPremium", "12000")>
    <InlineData("LifeStageRPPension", 30, "cmbPODVestingAge", "50")>
    <InlineData("LifestageWealthII", 30, "cmbTerm", "15")>
    <InlineData("LifeTimePremier", 30, "cmbPODTermofIllustration", "15")>
    <InlineData("IncomeForever", 30, "txtPODModalPremium", "60000")>
    Public Sub SavedApplicationLoadsBack(className As String, age As Integer, ParamArray inputs() As String)
        OnOwnThread(Sub()
                        Using s = Host(className, age)
                            For i = 0 To inputs.Length - 1 Step 2
                                Enter(s.P, inputs(i), inputs(i + 1))
                                Assert.Equal(inputs(i + 1), Ctl(s.P, inputs(i)).Text)
                            Next
                            Dim again As Product = Nothing
                            Using SaveAndReload(s.P, again)
                                For i = 0 To inputs.Length - 1 Step 2
                                    Assert.Equal(inputs(i) & "=" & inputs(i + 1), inputs(i) & "=" & Ctl(again, inputs(i)).Text)
                                Next
                            End Using
                        End Using
                    End Sub)
    End Sub

    ' A saved application opens again as the user does it: Print InstaQuote in frmProduct, then
    ' FrmMain's retrieve by its number. The inputs (control, value, control, value...) changed
    ' before printing are on the screen the retrieve opened.
    <Theory>
    <InlineData("iCareII", 30, "txtPODSumAssured", "500000", "cmbPayOption", "Regular Pay", "cmbPODTermofIllustration", "20")>
    <InlineData("MoneyBackSolution", 30, "txtPODModalPremium", "100000")>
    <InlineData("IncomePlan", 30, "cmbPayoutTerm", "10", "txtRegularIncome", "120000")>
    <InlineData("LoanProtect", 30, "txtOutstandLoanAmt", "600000", "cmbLoantype", "Auto Loan", "cmbPayOption", "Five Pay", "cmbDeathBenefit", "Reducing Cover", "txtLoanTenure", "20", "cmbPODTermofIllustration", "15")>
    Public Sub PrintedApplicationOpensAgain(className As String, age As Integer, ParamArray inputs() As String)
        OnOwnThread(Sub()
                        Using s = Host(className, age)
                            For i = 0 To inputs.Length - 1 Step 2
                                Enter(s.P, inputs(i), inputs(i + 1))
                            Next
                            Dim opened As frmProduct = Nothing
                            Dim again = PrintAndRetrieve(s, opened)
                            Try
                                For i = 0 To inputs.Length - 1 Step 2
                                    Assert.Equal(inputs(i) & "=" & inputs(i + 1), inputs(i) & "=" & Ctl(again, inputs(i)).Text)
                                Next
                                Assert.Equal("400002003", CStr(again.MicrCode))
                            Finally
                                opened.Dispose()
                            End Try
                        End Using
                    End Sub)
    End Sub

    ' Installment Based Savings and Systematic Income load back only the login section of a saved
    ' application (their loads read no plan value).
    <Theory>
    <InlineData("InstallmentBasedSolution", "txtFRDBalance", "100")>
    <InlineData("MultipleWealthBuilder", "txtPODModalPremium", "24000")>
    Public Sub SavedLoginSectionLoadsBack(className As String, input As String, value As String)
        OnOwnThread(Sub()
                        Using s = Host(className, 30)
                            Enter(s.P, input, value)
                            Dim again As Product = Nothing
                            Using SaveAndReload(s.P, again)
                                Assert.Equal("Aadhaar Card", Ctl(again, "cmbLAAddressProof").Text)
                                Assert.Equal("400001", CStr(again.PinCode))
                            End Using
                        End Using
                    End Sub)
    End Sub

    ' The unit-linked screens open the top-up screen with the policy years to choose from (1 up to
    ' the term).
    <Theory>
    <InlineData("LifestageWealthII", "btntopup")>
    <InlineData("LifeTimePremier", "btnTopUp")>
    <InlineData("LifeLinkSuperPension", "btnTopUp")>
    <InlineData("LifeLinkWealthSP", "btnTopUp")>
    <InlineData("LifeStageRPPension", "btnTopUp")>
    Public Sub TopUpScreenOpensWithPolicyYears(className As String, button As String)
        OnOwnThread(Sub()
                        Using s = Host(className, 30)
                            Dim years As New List(Of Object)
                            Dim tmr As New Timer With {.Interval = 50}
                            AddHandler tmr.Tick, Sub()
                                                     For Each fm In Application.OpenForms.OfType(Of frmTopUpNew)().ToList()
                                                         years.AddRange(fm.GetRequiredTopUp_YearCombo(1).Items.Cast(Of Object)())
                                                         fm.Close()
                                                     Next
                                                 End Sub
                            tmr.Start()
                            Shown(Sub() CType(Ctl(s.P, button), Button).PerformClick())
                            tmr.Stop()
                            Assert.NotEmpty(years)
                            Assert.Equal("1", CStr(years(0)))
                        End Using
                    End Sub)
    End Sub

    ' Stands in for frmProduct where a screen that no product list names calls back into it.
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

    ' IncomeForever2 compiles but no Product row names it, so frmProduct never opens it: it sits on
    ' a plain form as frmProduct would put it there, with the proposer's details handed on.
    <Fact>
    Public Sub IncomeForever2_IllustrationPdf()
        OnOwnThread(Sub()
                        Dim p As New IncomeForever2 With {.Name = "IncomeForever2"}
                        Using f As New Form
                            CallByName(p, "objFrmProduct", CallType.Let, New HostStub)
                            Shown(Sub()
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
                                      p.DateOfBirth = Date.Today.AddYears(-30).AddDays(-10)
                                      p.Gender = "Male"
                                      p.Age = 30
                                      p.LoadEXE = True
                                      p.PopulateUpfront()
                                  End Sub)
                            Assert.True(PdfWritten(p))
                            p.ClearLADetails()
                        End Using
                    End Sub)
    End Sub

    ' Cash Advantage first, then the product added; its payment mode changed and left (Validated
    ' calls frmProduct's UpdatePayMode) reaches the added product, which keeps its own Yearly list.
    <Theory>
    <InlineData("iProtect")>
    <InlineData("Health Protector")>
    Public Sub AddedProductFollowsTheBasePayMode(productName As String)
        OnOwnThread(Sub()
                        Using s = Host("CashAdvantage", 30)
                            Shown(Sub()
                                      Dim list = CType(Ctl(s.Frm, "cmbProduct"), ComboBox)
                                      list.SelectedIndex = list.Items.IndexOf(productName)
                                      CType(Ctl(s.Frm, "btnAddProduct"), Button).PerformClick()
                                  End Sub)
                            Dim errors As New List(Of Exception)
                            Dim onError As Threading.ThreadExceptionEventHandler = Sub(o, e) errors.Add(e.Exception)
                            AddHandler Application.ThreadException, onError
                            Dim seen = Shown(Sub()
                                                 Dim mode = Ctl(s.P, "cmbPODPaymentMode")
                                                 mode.Focus()
                                                 mode.Text = "Half-Yearly"
                                                 Ctl(s.Frm, "txtPDFirstName").Focus()
                                             End Sub)
                            RemoveHandler Application.ThreadException, onError
                            Assert.Empty(errors)
                            Assert.Empty(seen)
                            Assert.Equal("Half-Yearly", CStr(Product.BaseProdPaymentMode))
                            Dim freq = CType(Ctl(CType(s.Frm.getObject(productName, "", ""), Control), "cmbPremFreq"), ComboBox)
                            Assert.Equal({"Yearly"}, freq.Items.Cast(Of Object)().Select(Function(o) CStr(o)))
                            Assert.Equal("Yearly", freq.Text)
                        End Using
                    End Sub)
    End Sub
End Class
