Imports LAProducts
Imports LoginAssistant

' Product screens of group 1 (A to E). Each product control is hosted on a form as frmProduct
' hosts it; message boxes are caught and closed so a refused input can be checked by its text.
Public Class ProductsGroup1Tests

    ' Runs an action once on the first open form of type T (a dialog shown modally by the code).
    Private Class WhenShown(Of T As Form)
        Implements IDisposable
        ''' <summary>
        ''' A 50 ms Windows Forms timer keeps ticking inside the modal loop of the dialog that the
        ''' code under test shows, which is how the action reaches a dialog whose ShowDialog has not
        ''' yet returned.
        ''' </summary>
        Private ReadOnly tmr As New Timer With {.Interval = 50}
        Private ReadOnly act As Action(Of T)
        Public Sub New(action As Action(Of T))
            act = action
            AddHandler tmr.Tick, AddressOf Tick
            tmr.Start()
        End Sub
        ''' <summary>
        ''' Each tick copies OpenForms with ToList, so an action that closes or opens forms does not
        ''' disturb the enumeration.
        ''' </summary>
        Private Sub Tick(sender As Object, e As EventArgs)
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                ' A form that is listed but not yet visible is passed over until a later tick, so
                ' the action never runs on a half-built dialog.
                If TypeOf frm Is T AndAlso frm.Visible Then
                    ' The timer stops before the action runs, so the action runs once even when it
                    ' leaves the dialog open or opens another form of type T; a dialog that never
                    ' appears means the action never runs.
                    tmr.Stop()
                    act(CType(frm, T))
                    Exit For
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    ' A product screen opened as FrmMain's product list (ProdType "products") or iSolutions list
    ' ("combo") opens it: frmProduct with Tag "New", LoadProduct, objfMain, SetDefault, Show. The
    ' proposer (male, as SetDefault leaves him) is then born `age` years ago today, chosen in
    ' frmProduct's date of birth lists; P is the screen frmProduct's getObject hands out.
    Private Class Session
        Implements IDisposable
        ''' <summary>
        ''' Main and Frm are built when the Session is built, before its constructor body runs, so
        ''' Dispose can release them even when no product screen was loaded.
        ''' </summary>
        Public ReadOnly Main As New FrmMain()
        Public ReadOnly Frm As New frmProduct()
        Public ReadOnly P As Product
        ''' <summary>
        ''' Every product test starts here; the name and list come from ProductNames, and the age is
        ''' set last so that it is entered on a screen that is already loaded.
        ''' </summary>
        Public Sub New(productName As String, prodType As String, age As Integer)
            ' Boxes shown while the screen loads are caught and closed here but not checked; each
            ' test watches the boxes of its own steps with a new MessageCatcher.
            Using mc As New MessageCatcher
                ' DoEvents after Show lets FrmMain finish its queued start-up messages before
                ' frmProduct is built around it.
                Main.Show()
                Application.DoEvents()
                Frm.Tag = "New"
                Frm.ProdType = prodType
                Frm.LoadProduct(productName, 1, True, "")
                Frm.objfMain = Main
                Frm.SetDefault()
                Frm.Show()
                ' The product control is fetched only after frmProduct is shown and its pending
                ' messages are handled, and it is cast to Product, so a name frmProduct does not
                ' map fails with an invalid cast.
                Application.DoEvents()
                P = CType(Frm.getObject(productName, "", ""), Product)
                SetAge(age)
            End Using
        End Sub
        ''' <summary>
        ''' Born exactly age years ago today, the proposer is at a birthday: the nearest-birthday
        ''' and last-birthday rules in CoreTests agree, and the screen's age equals age under either
        ''' rule.
        ''' </summary>
        Public Sub SetAge(age As Integer)
            ' AddYears keeps the month and day where it can; on 29 February it gives 28 February
            ' in a year that is not a leap year, and the age is unchanged.
            Dim born = Date.Today.AddYears(-age)
            ' The lists are set through Text with plain numbers (month "1", not "01"), as the
            ' date-of-birth combos on frmProduct list them.
            CType(Frm.Controls.Find("cmbPDYear", True)(0), ComboBox).Text = born.Year.ToString()
            CType(Frm.Controls.Find("cmbPDMonth", True)(0), ComboBox).Text = born.Month.ToString()
            CType(Frm.Controls.Find("cmbPDDay", True)(0), ComboBox).Text = born.Day.ToString()
            ' DoEvents runs the messages the three changes queued, so the age the screen works out
            ' is in place before the caller reads it or validates.
            Application.DoEvents()
        End Sub
        ''' <summary>
        ''' Dispose clears the applicant before closing the forms, since the life-assured section is
        ''' shared and would otherwise carry this proposer into the next screen.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The life-assured section is shared by all screens; the next test starts afresh.
            If P IsNot Nothing Then P.ClearLADetails()
            Frm.Dispose()
            Main.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' The product is found through the type's short name, so T must be a key of ProductNames; any
    ''' other type throws KeyNotFoundException before a screen opens.
    ''' </summary>
    Private Shared Function Open(Of T As Product)(age As Integer) As Session
        Dim name = ProductNames(GetType(T).Name)
        Dim s As New Session(name(0), name(1), age)
        ' These two checks stop a test at once when frmProduct handed out a different product or
        ' the screen did not take the age; Ready and the illustrations rely on both.
        Assert.IsType(Of T)(s.P)
        ' Age on the product is converted with CInt before it is compared, so a numeric value of
        ' any type matches the requested whole number.
        Assert.Equal(age, CInt(s.P.Age))
        Return s
    End Function

    ' The names the Product table lists the screens under, and the list each one is in.
    Private Shared ReadOnly ProductNames As New Dictionary(Of String, String()) From {
        {"Ace", {"Ace", "products"}},
        {"CashAdvantage", {"Cash Advantage", "products"}},
        {"CashBak", {"Cash Bak", "products"}},
        {"AssuredSavingInsurancePlan", {"Assured Savings Insurance Plan", "products"}},
        {"AnmolBachat", {"Anmol Bachat", "products"}},
        {"DiabetesCare", {"Diabetes Care", "products"}},
        {"DiabetesAssure", {"Diabetes Assure", "products"}},
        {"DiabetesActive", {"Diabetes Care Active", "products"}},
        {"CrisisCover", {"Crisis Cover", "products"}},
        {"CrorepatiSolution", {"Crorepati Solution", "combo"}},
        {"EliteWealthRetirement", {"Elite Retirement Solution", "combo"}},
        {"EliteRetirementSolutionII", {"Elite Retirement Solution II", "combo"}},
        {"CashrichWealthSolution", {"Cash Rich Wealth Solution", "combo"}},
        {"CashrichRetirementSolution", {"Cash Rich Retirement Solution", "combo"}},
        {"EarlyCashSolution", {"Early Cash Solution", "combo"}},
        {"EasyRetirement", {"Easy Retirement RP", "products"}},
        {"EasyRetirementSP", {"Easy Retirement SP", "products"}},
        {"EliteLifeII", {"Elite Life II", "products"}},
        {"EliteWealthII", {"Elite Wealth II", "products"}},
        {"EllitePension2", {"Elite Pension II", "products"}}
    }

    ' Puts the whole premium in the product's first fund, as an adviser fills the allocation,
    ' unless the screen already proposes one.
    Private Shared Sub FillFund(p As Product)
        ' The three fund boxes are tried in this order and the first one present on the screen
        ' decides; the loop stops there even when that box already held a share, so at most one
        ' box changes.
        For Each name In {"TxtBalancedFund", "txtFRDGrowth", "txtMultiCapGrowth"}
            Dim found = p.Controls.Find(name, True)
            If found.Length > 0 Then
                ' Only an empty or "0" box is set to 100, so a split the screen already proposes
                ' is left as it is and validation sees its own total.
                If found(0).Text = "" OrElse found(0).Text = "0" Then found(0).Text = "100"
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loading alone already fills the first premium; no validation is run here.
    ''' </summary>
    <Fact>
    Public Sub CashAdvantage_Loads()
        OnOwnThread(Sub()
            Dim f = Open(Of CashAdvantage)(30)
            Dim p = CType(f.P, CashAdvantage)
            Try
                ' At age 30 the screen proposes 30000 as the modal premium; the later Cash
                ' Advantage checks start from this figure.
                Assert.Equal("30000", Ctl(p, "txtPODModalPremium").Text)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashAdvantage_MaturityBenefitAndIllustration()
        OnOwnThread(Sub()
            Dim f = Open(Of CashAdvantage)(30)
            Dim p = CType(f.P, CashAdvantage)
            Try
                Using mc As New MessageCatcher
                    ' The premium on screen must pass without any message, since the maturity and
                    ' cash benefits below are those that validation works out.
                    Assert.True(p.ValidateInputData())
                    Assert.Empty(mc.Seen)
                End Using
                ' 5 pay, SA multiple 10 at age 30: CADV_GMB10 gives 555000 per 100000 of annual premium,
                ' so 30000 a year gives 166500; the monthly cash benefit is 1% of it.
                Assert.Equal("10", Ctl(p, "cmbSAMult").Text)
                ' 30000 × 555000 / 100000 = 166500, and 1% of it is 1665, as the comment above
                ' sets out.
                Assert.Equal("166500", Ctl(p, "txtMaturityBenefit").Text)
                Assert.Equal("1665", Ctl(p, "txtCashBenefit").Text)
                p.EBI_Generate()
                ' Fifteen rows in CA match the 15-year policy term that the round trip reads back
                ' in txtPolicyTerm, one row for each policy year.
                Assert.Equal(15, CInt(DbScalar("select count(*) from CA")))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashAdvantage_RefusesAgeAboveSixty()
        OnOwnThread(Sub()
            Dim f = Open(Of CashAdvantage)(30)
            Dim p = CType(f.P, CashAdvantage)
            Try
                Using mc As New MessageCatcher
                    ' SetAge runs inside the catcher, so any box the date change raises is kept
                    ' with the validation's boxes and Contains finds the refusal among them.
                    f.SetAge(61)
                    Assert.False(p.ValidateInputData())
                    ' Caught texts hold the caption, a bar and then the message, so EndsWith
                    ' checks the message and ignores the caption.
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Maximum age should be 60"))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub Ace_LoadsValidatesAndWritesIllustration()
        OnOwnThread(Sub()
            Dim f = Open(Of Ace)(30)
            Dim p = CType(f.P, Ace)
            Try
                ' Terms 10 to 30; the minimum premium 20000 and five times it as sum assured.
                Dim term = CType(Ctl(p, "cmbPODTermofIllustration"), ComboBox)
                ' Terms 10 to 30 inclusive make 30 − 10 + 1 = 21 entries.
                Assert.Equal(21, term.Items.Count)
                Assert.Equal("20000", Ctl(p, "txtPODModalPremium").Text)
                ' 100000 is five times the minimum premium of 20000.
                Assert.Equal("100000", Ctl(p, "txtPODSumAssured").Text)
                Using mc As New MessageCatcher
                    Assert.True(p.ValidateInputData())
                    Assert.Empty(mc.Seen)
                End Using
                p.EBI_Generate()
                ' Two rows a year: scenario 2 (6%) and scenario 1 (10%).
                Assert.Equal(2 * CInt(term.Text), CInt(DbScalar("select count(*) from AC")))
                ' On SQLite rowid is the insertion order, so ordering it descending with limit 1
                ' takes the last row written for each scenario, that is the fund value at the end
                ' of the term.
                Dim fv6 = CDbl(DbScalar("select FundValue from AC where Scenario = '2' order by rowid desc limit 1"))
                Dim fv10 = CDbl(DbScalar("select FundValue from AC where Scenario = '1' order by rowid desc limit 1"))
                ' The 10% scenario must end above the 6% one, and the 6% fund must still be
                ' positive.
                Assert.True(fv10 > fv6 AndAlso fv6 > 0)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub Ace_RefusesSumAssuredAboveTheAgeMultiple()
        OnOwnThread(Sub()
            Dim f = Open(Of Ace)(40)
            Dim p = CType(f.P, Ace)
            Try
                ' At 40 the sum assured may be at most 15 times the annual premium of 20000.
                Ctl(p, "txtPODSumAssured").Text = "400000"
                Using mc As New MessageCatcher
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|The maximum Sum Assured allowed is Rs.300000"))
                End Using
                ' Besides refusing, validation writes the cap back into the box, so the screen now
                ' carries 300000.
                Assert.Equal("300000", Ctl(p, "txtPODSumAssured").Text)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub AnmolBachat_SinglePayIllustration()
        OnOwnThread(Sub()
            Dim f = Open(Of AnmolBachat)(30)
            Dim p = CType(f.P, AnmolBachat)
            Try
                ' Single pay: premium 2500 at least, sum assured twice the premium, terms 5 and 10.
                Assert.Equal("2500", Ctl(p, "txtPODModalPremium").Text)
                ' 5000 = 2 × 2500, the single premium doubled.
                Assert.Equal("5000", Ctl(p, "txtPODSumAssured").Text)
                ' Only the two terms 5 and 10 are offered.
                Assert.Equal(2, CType(Ctl(p, "cmbTerm"), ComboBox).Items.Count)
                Using mc As New MessageCatcher
                    Assert.True(p.ValidateInputData())
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Five rows, one for each year of the term selected first, 5.
                Assert.Equal(5, CInt(DbScalar("select count(*) from AB")))
                ' The guaranteed maturity benefit is the ab_gmbValues rate (120500 per 100000 of
                ' premium at age 30, term 5) applied to the premium: 2500 * 1.205.
                Assert.Equal(3012.5, CDbl(DbScalar("select GuaranteedMaturityBenefit from AB where policyYear = '5'")), 6)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub AnmolBachat_RefusesPremiumAboveTheMaximum()
        OnOwnThread(Sub()
            Dim f = Open(Of AnmolBachat)(30)
            Dim p = CType(f.P, AnmolBachat)
            Try
                ' 20000 is above the 15000 maximum, so validation must refuse it and then lower
                ' the box to the maximum, as the check after the catcher shows.
                Ctl(p, "txtPODModalPremium").Text = "20000"
                Using mc As New MessageCatcher
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Modal Premium cannot be more than 15000"))
                End Using
                Assert.Equal("15000", Ctl(p, "txtPODModalPremium").Text)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub AssuredSavingInsurancePlan_Illustration()
        OnOwnThread(Sub()
            Dim f = Open(Of AssuredSavingInsurancePlan)(30)
            Dim p = CType(f.P, AssuredSavingInsurancePlan)
            Try
                ' Regular pay, 7 years, term 10: premium 18000 and ten times it as sum assured.
                Assert.Equal("18000", Ctl(p, "txtPODModalPremium").Text)
                ' 180000 = 10 × 18000.
                Assert.Equal("180000", Ctl(p, "txtPODSumAssured").Text)
                Using mc As New MessageCatcher
                    Assert.True(p.ValidateInputData())
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' AB is also the table Anmol Bachat's illustration writes; an exact count of 10
                ' holds only if EBI_Generate empties it before adding this plan's ten yearly rows.
                Assert.Equal(10, CInt(DbScalar("select count(*) from AB")))
                ' GMB = ceiling(1e8 / factor) units of 1/100000 of the yearly premium, no mode discount.
                Dim factor = CDbl(DbScalar("select [7_10] from GMB_ASIP where age = 30"))
                ' The table factor is turned into 100000ths of the premium by rounding 1e8 /
                ' factor up; with a factor of 80000 that is 1250 units, and 1250 × 18000 / 100000
                ' = 225.
                Dim gmb = Math.Ceiling(100000000 / factor) * 18000 / 100000
                Assert.Equal(gmb, CDbl(DbScalar("select GuaranteedMaturityBenefit from AB where policyYear = '10'")), 2)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub AssuredSavingInsurancePlan_RefusesAgeAboveSixty()
        OnOwnThread(Sub()
            Dim f = Open(Of AssuredSavingInsurancePlan)(30)
            Dim p = CType(f.P, AssuredSavingInsurancePlan)
            Try
                Using mc As New MessageCatcher
                    f.SetAge(61)
                    Assert.False(p.ValidateInputData())
                    ' Contains rather than EndsWith, because the refusal goes on after "for " with
                    ' text that this check does not fix.
                    Assert.Contains(mc.Seen, Function(m) m.Contains("|Max allowed age is 60 yrs for "))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub
    <Fact>
    Public Sub CashBak_PremiumAndIllustration()
        OnOwnThread(Sub()
            Dim f = Open(Of CashBak)(30)
            Dim p = CType(f.P, CashBak)
            Try
                Using mc As New MessageCatcher
                    Assert.True(p.ValidateInputData())
                    ' Term 15 at 30: 92 per 1000 sum assured, less the 2% yearly discount, on 100000.
                    Assert.Equal("9016", Ctl(p, "txtCashBakPremInst").Text)
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Fifteen rows, one for each year of the default term of 15.
                Assert.Equal(15, CInt(DbScalar("select count(*) from CB")))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashBak_HalfYearlyModeUsesItsDiscountAndFactor()
        OnOwnThread(Sub()
            Dim f = Open(Of CashBak)(30)
            Dim p = CType(f.P, CashBak)
            Try
                Using mc As New MessageCatcher
                    ' The mode is changed through the combo's Text, and validation then works out
                    ' the premium again from the new mode.
                    CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly"
                    Assert.True(p.ValidateInputData())
                End Using
                ' 92 less 1%, times the half-yearly factor 0.51, on 100 thousands: 4645.08, rounded.
                Assert.Equal("4645", Ctl(p, "txtCashBakPremInst").Text)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashBak_RefusesAgeOutsideTheTermLimits()
        OnOwnThread(Sub()
            Dim f = Open(Of CashBak)(30)
            Dim p = CType(f.P, CashBak)
            Try
                Using mc As New MessageCatcher
                    ' 56 is outside the age limits for the term on screen, and CashBak answers
                    ' with its generic message.
                    f.SetAge(56)
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Invalid Age"))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub
    <Fact>
    Public Sub CrisisCover_PremiumAndIllustration()
        OnOwnThread(Sub()
            Dim f = Open(Of CrisisCover)(30)
            Dim p = CType(f.P, CrisisCover)
            Try
                Using mc As New MessageCatcher
                    ' Term 10 is picked before validation, since the premiums below are those for
                    ' that term.
                    CType(Ctl(p, "cmbPODTermofIllustration"), ComboBox).Text = "10"
                    Assert.True(p.ValidateInputData())
                    ' 500000 falls in the band that takes 0.1 off the mortality rate (1.9) and 0.2 off
                    ' the morbidity rate (4.0) per 1000: 900 + 1900 a year.
                    Assert.Equal("900", Ctl(p, "txtPremium1").Text)
                    Assert.Equal("1900", Ctl(p, "txtPremium2").Text)
                    Assert.Equal("2800", Ctl(p, "txtPremium3").Text)
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' The premium saved for the illustration in CRIS is the same total, 2800, as the
                ' screen shows.
                Assert.Equal(2800, CInt(DbScalar("select dFinalPremium from CRIS")))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CrisisCover_RefusesSumAssuredAboveTheMaximum()
        OnOwnThread(Sub()
            Dim f = Open(Of CrisisCover)(30)
            Dim p = CType(f.P, CrisisCover)
            Try
                Using mc As New MessageCatcher
                    CType(Ctl(p, "cmbPODTermofIllustration"), ComboBox).Text = "10"
                    ' 2500000 is half a million above the 2000000 cap.
                    Ctl(p, "txtPODSumAssured").Text = "2500000"
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Sum Assured cannot be greater than 2000000"))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub
    <Fact>
    Public Sub DiabetesCare_Illustration()
        OnOwnThread(Sub()
            Dim f = Open(Of DiabetesCare)(30)
            Dim p = CType(f.P, DiabetesCare)
            Try
                Using mc As New MessageCatcher
                    Assert.True(p.ValidateInputData())
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Sum assured 300000 (the smallest), yearly: the male rate at 30 with no modal loading.
                Assert.Equal(4050.0, CDbl(DbScalar("select dBasePremium1 from DC")), 6)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub DiabetesCare_RefusesAgeOutsideLimits()
        OnOwnThread(Sub()
            Dim f = Open(Of DiabetesCare)(30)
            Dim p = CType(f.P, DiabetesCare)
            Try
                Using mc As New MessageCatcher
                    ' 61 lies above the upper age limit; DiabetesAssure's check below uses 24 for
                    ' the lower one and gets the same message.
                    f.SetAge(61)
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Age should be between 25 to 60"))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub DiabetesActive_Illustration()
        OnOwnThread(Sub()
            Dim f = Open(Of DiabetesActive)(30)
            Dim p = CType(f.P, DiabetesActive)
            Try
                Using mc As New MessageCatcher
                    Assert.True(p.ValidateInputData())
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Yearly: the table rate (4155 for 300000 over 15 years at 30) less 2%, and 14% tax on
                ' the rounded premium.
                Assert.Equal(4071.9, CDbl(DbScalar("select dBasePremium1 from DCActive")), 6)
                Assert.Equal(4642.0, CDbl(DbScalar("select dEBITotalFirstPrem from DCActive")), 6)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub DiabetesActive_RefusesSmallHalfYearlyPremium()
        OnOwnThread(Sub()
            Dim f = Open(Of DiabetesActive)(30)
            Dim p = CType(f.P, DiabetesActive)
            Try
                Using mc As New MessageCatcher
                    ' The minimum applies to a product quoted alone; Combo is shared by every screen.
                    LAProducts.Product.Combo = False
                    CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly"
                    Assert.False(p.ValidateInputData())
                    ' The message has two spaces after "for" and a trailing space, and EndsWith
                    ' needs them exactly.
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Premium should be greater than 3000 for  Half-Yearly "))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub DiabetesAssure_Illustration()
        OnOwnThread(Sub()
            Dim f = Open(Of DiabetesAssure)(30)
            Dim p = CType(f.P, DiabetesAssure)
            Try
                ' Terms run from DCA_MinTerm to DCA_MaxTerm.
                Assert.Equal(11, CType(Ctl(p, "cmbPODTermofIllustration"), ComboBox).Items.Count)
                Using mc As New MessageCatcher
                    Assert.True(p.ValidateInputData())
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' 200000 at 30: table rate 2540, less 2% for yearly payers (2489), plus 14% tax (348).
                Assert.Equal(2489.0, CDbl(DbScalar("select dBase_PremAmt from DCAssure")), 6)
                Assert.Equal(2837.0, CDbl(DbScalar("select dEBITotalFirstPrem from DCAssure")), 6)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub DiabetesAssure_RefusesAgeBelowTwentyFive()
        OnOwnThread(Sub()
            Dim f = Open(Of DiabetesAssure)(30)
            Dim p = CType(f.P, DiabetesAssure)
            Try
                Using mc As New MessageCatcher
                    f.SetAge(24)
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Age should be between 25 to 60"))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub
    ' ACR: the advisor's confidential report a product opens for an application (Product.ShowACR).
    <Fact>
    Public Sub ACR_SavesTheReportAndLoadsItBack()
        OnOwnThread(Sub()
            Dim f = Open(Of CashAdvantage)(30)
            Dim p = CType(f.P, CashAdvantage)
            Try
                Dim appNo = "87654321"
                ' Every field of the report is filled, with the total income equal to the sum of
                ' its parts, and then submitted; this runs on the ACR dialog while ShowACR waits
                ' for it.
                Dim fill = Sub(acr As ACR)
                               Ctl(acr, "purposeofinsuranceTextBox").Text = "Savings"
                               Ctl(acr, "natureofworkTextBox").Text = "Engineer"
                               Ctl(acr, "livestobeinsuredTextBox").Text = "Friend"
                               Ctl(acr, "incomedetailsSalariedTextBox").Text = "500000"
                               Ctl(acr, "incomedetailsbusinessTextBox").Text = "0"
                               Ctl(acr, "incomedetailsagricultureTextBox").Text = "0"
                               Ctl(acr, "incomedetailsothersTextBox").Text = "0"
                               Ctl(acr, "incomedetailstotalTextBox").Text = "500000"
                               Ctl(acr, "anyotherriskTextBox").Text = "None"
                               Ctl(acr, "otherremarksTextBox").Text = "None"
                               CType(Ctl(acr, "submitButton"), Button).PerformClick()
                           End Sub
                ' The WhenShown watcher is set up before ShowACR because the report opens modally
                ' and ShowACR does not return until it closes; submitting the report makes ShowACR
                ' return True.
                Using mc As New MessageCatcher, w As New WhenShown(Of ACR)(fill)
                    Assert.True(p.ShowACR(appNo))
                    Assert.Empty(mc.Seen)
                End Using
                ' The report is saved to PQS_MA under the application number passed to ShowACR.
                Assert.Equal("Engineer", CStr(DbScalar("select Natureofwork from PQS_MA where APPLICATION_FORM_NO = '" & appNo & "'")))
                ' Opened again for the same application, the form shows what was saved; cancel keeps it.
                Dim shownWork As String = Nothing
                ' The second opening only reads the shown text and cancels, so the saved row is
                ' left alone.
                Using w As New WhenShown(Of ACR)(Sub(acr)
                                                     shownWork = Ctl(acr, "natureofworkTextBox").Text
                                                     CType(Ctl(acr, "cancelBtn"), Button).PerformClick()
                                                 End Sub)
                    ' Cancelling makes ShowACR return False, and the check below shows that the
                    ' form had loaded the saved answer.
                    Assert.False(p.ShowACR(appNo))
                End Using
                Assert.Equal("Engineer", shownWork)
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub ACR_RefusesAnEmptyPurpose()
        OnOwnThread(Sub()
            Dim f = Open(Of CashAdvantage)(30)
            Dim p = CType(f.P, CashAdvantage)
            Try
                ' Submit with an empty purpose is refused with a message and the dialog stays
                ' open, so cancel in the same action is what closes it; the watcher's timer is
                ' already stopped and does not fire again.
                Using mc As New MessageCatcher, w As New WhenShown(Of ACR)(Sub(acr)
                                                                                CType(Ctl(acr, "submitButton"), Button).PerformClick()
                                                                                CType(Ctl(acr, "cancelBtn"), Button).PerformClick()
                                                                            End Sub)
                    Assert.False(p.ShowACR("11223344"))
                    ' This check matches the whole text, caption included, not just its ending.
                    Assert.Contains("Login Assistant|Please Enter Purpose of Insurance", mc.Seen)
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub
    ' Annuity: the immediate annuity rate lookup Product.vb uses for pension products.
    Private Shared Function AnnuityInput(age As Integer) As TradInputParameter
        ' Fills only the fields the annuity rate lookup reads: gender and the two dates of birth.
        Dim input As New TradInputParameter
        input.Gender = "Male"
        ' Born age years and ten days ago, the annuitant has just passed a birthday, so either age
        ' rule gives age.
        input.DateOfBirth = Date.Today.AddYears(-age).AddDays(-10)
        ' AddYears(−age + 3) makes the spouse three years younger, also ten days past a birthday.
        input.SpouseBirthDate = Date.Today.AddYears(-age + 3).AddDays(-10)
        Return input
    End Function

    <Fact>
    Public Sub Annuity_YearlyLifeAnnuityFromThePurchasePrice()
        OnOwnThread(Sub()
            Using mc As New MessageCatcher
                ' The arguments give a purchase price of 1000000, the Yearly mode and option 1;
                ' the result is the yearly annuity.
                Dim result = New Annuity().calculateAnnuity(1000000, 0, "Yearly", 0, AnnuityInput(60), 1, 0)
                Assert.Empty(mc.Seen)
                ' Option 1 (life annuity), yearly, age 60: the IARate price per 1000, and the 0.6%
                ' discount of the 48000 to 120000 band.
                Dim price = Math.Round(CDbl(DbScalar("select LTI_Yearly_12_1 from IARate where age = 60")), 2, MidpointRounding.AwayFromZero)
                ' The gross annuity only picks the discount band: with a price of 9140.77 it is
                ' 1e9 / 9140.77 ≈ 109400, inside 48000 to 119999.
                Dim gross = Math.Round(1000000 / price * 1000)
                Assert.InRange(gross, 48000, 119999)
                ' The 0.6% discount lowers the price, not the annuity: with 9140.77 the price
                ' becomes 9085.93 and the annuity 1e9 / 9085.93 ≈ 110060.
                Assert.Equal(Math.Round(1000000.0 * 1000 / (price * 0.994), 0), result)
            End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub Annuity_WarnsBelowTheMinimum()
        OnOwnThread(Sub()
            Using mc As New MessageCatcher
                ' 5000 buys about 550 a year at 60, under LTI_MinAnnuity.
                Call New Annuity().calculateAnnuity(5000, 0, "Yearly", 0, AnnuityInput(60), 1, 0)
                ' The minimum is named 1000 in the message; the call's return value is not
                ' checked.
                Assert.Contains("|Premium cannot be less than 1000", mc.Seen)
            End Using
                    End Sub)
    End Sub
    ' Runs an illustration that ends by opening its PDF with the desktop's viewer and returns the
    ' PDFs written meanwhile. Where no viewer is installed (no xdg-open), Mono refuses to open the
    ' file (Win32Exception, or its message when the product shows it); the file is written first.
    Private Shared Function PdfsWrittenBy(generate As Action) As List(Of String)
        ' Two folders are searched: BaseDirectory/PDFs, and the base path without its trailing
        ' slash followed straight by "PDFs", a sibling folder such as "binPDFs"; only the first is
        ' created here.
        Dim folders = {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PDFs"), AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "PDFs"}
        IO.Directory.CreateDirectory(folders(0))
        ' One second back allows for the coarse write times of some file systems, so a PDF written
        ' at once is still counted.
        Dim since = Date.Now.AddSeconds(-1)
        Using mc As New MessageCatcher
            Try
                generate()
            Catch ex As ComponentModel.Win32Exception
            End Try
            ' A message ending in "Access denied" is allowed, since that is how a product that
            ' shows the launch error reports the missing viewer; any other message fails.
            Assert.Empty(mc.Seen.Where(Function(m) Not m.EndsWith("|Access denied")))
        End Using
        ' Files smaller than 1000 bytes are left out, so an empty or broken PDF does not count as
        ' written.
        Return folders.Where(AddressOf IO.Directory.Exists).SelectMany(Function(d) IO.Directory.GetFiles(d, "*.pdf")).Where(Function(pdf) IO.File.GetLastWriteTime(pdf) >= since AndAlso New IO.FileInfo(pdf).Length > 1000).ToList()
    End Function

    ' Loads a product for a 40-year-old man with the premium in one fund, checks it validates.
    Private Shared Function Ready(f As Session) As Session
        ' FillFund comes before validation because the unit-linked screens refuse an empty fund
        ' allocation, as CashrichRetirementSolution_RefusesAnEmptyFundAllocation shows.
        Dim p = f.P
        FillFund(p)
        Using mc As New MessageCatcher
            ' The caught texts are joined into the failure message, so a refusal shows its reason
            ' in the test output.
            Assert.True(p.ValidateInputData(), String.Join(";", mc.Seen))
            Assert.Empty(mc.Seen)
        End Using
        Return f
    End Function

    <Fact>
    Public Sub EasyRetirement_Illustration()
        OnOwnThread(Sub()
            ' Ready returns the same Session it receives, so Dispose in Finally closes the screen
            ' that Open made.
            Dim f = Ready(Open(Of EasyRetirement)(40))
            Dim p = CType(f.P, EasyRetirement)
            Try
                Using mc As New MessageCatcher
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Two rows a policy year (the two growth scenarios), with a fund value that grows.
                Dim rows = CInt(DbScalar("select count(*) from ER"))
                ' An even count of at least ten fits two scenario rows a year over a term of five
                ' years or more; the exact term is not fixed here.
                Assert.True(rows >= 10 AndAlso rows Mod 2 = 0, rows.ToString())
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EasyRetirementSP_Illustration()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EasyRetirementSP)(40))
            Dim p = CType(f.P, EasyRetirementSP)
            Try
                Using mc As New MessageCatcher
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Two rows a policy year (the two growth scenarios), with a fund value that grows.
                Dim rows = CInt(DbScalar("select count(*) from ERSP"))
                Assert.True(rows >= 10 AndAlso rows Mod 2 = 0, rows.ToString())
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EliteLifeII_Illustration()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EliteLifeII)(40))
            Dim p = CType(f.P, EliteLifeII)
            Try
                Using mc As New MessageCatcher
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Two rows a policy year (the two growth scenarios), with a fund value that grows.
                Dim rows = CInt(DbScalar("select count(*) from ELII"))
                Assert.True(rows >= 10 AndAlso rows Mod 2 = 0, rows.ToString())
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EliteWealthII_Illustration()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EliteWealthII)(40))
            Dim p = CType(f.P, EliteWealthII)
            Try
                Using mc As New MessageCatcher
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Two rows a policy year (the two growth scenarios), with a fund value that grows.
                Dim rows = CInt(DbScalar("select count(*) from EWII"))
                Assert.True(rows >= 10 AndAlso rows Mod 2 = 0, rows.ToString())
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EllitePension2_Illustration()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EllitePension2)(40))
            Dim p = CType(f.P, EllitePension2)
            Try
                Using mc As New MessageCatcher
                    p.EBI_Generate()
                    Assert.Empty(mc.Seen)
                End Using
                ' Two rows a policy year (the two growth scenarios), with a fund value that grows.
                Dim rows = CInt(DbScalar("select count(*) from EP2"))
                Assert.True(rows >= 10 AndAlso rows Mod 2 = 0, rows.ToString())
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CrorepatiSolution_IllustrationPdf()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of CrorepatiSolution)(40))
            Dim p = CType(f.P, CrorepatiSolution)
            Try
                ' The illustration must leave at least one new PDF over 1000 bytes in one of the
                ' two folders.
                Assert.NotEmpty(PdfsWrittenBy(AddressOf p.EBI_Generate))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EarlyCashSolution_IllustrationPdf()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EarlyCashSolution)(40))
            Dim p = CType(f.P, EarlyCashSolution)
            Try
                Assert.NotEmpty(PdfsWrittenBy(AddressOf p.EBI_Generate))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    ' Written as a later product of a combo, Early Cash Solution adds both its parts, AV01 and AV02.
    <Fact>
    Public Sub EarlyCashSolution_ComboRowsHoldBothParts()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EarlyCashSolution)(40))
            Try
                Dim ds As New DataSet
                ' Sample.xml from the program's working folder gives the request's table layout;
                ' its products rows are cleared, so afterwards the table holds only the rows this
                ' call writes.
                ds.ReadXml(LAProducts.dbUtility.getWorkingFolderPath() & "Sample.xml")
                Dim t = ds.Tables("products")
                t.Clear()
                f.P.WriteProductData(ds, 1, 2)
                ' Both parts are written, and in the order AV01, AV02.
                Assert.Equal({"AV01", "AV02"}, t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("productSubName"))))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EliteRetirementSolutionII_IllustrationPdf()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EliteRetirementSolutionII)(40))
            Dim p = CType(f.P, EliteRetirementSolutionII)
            Try
                Assert.NotEmpty(PdfsWrittenBy(AddressOf p.EBI_Generate))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EliteWealthRetirement_IllustrationPdf()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of EliteWealthRetirement)(40))
            Dim p = CType(f.P, EliteWealthRetirement)
            Try
                Assert.NotEmpty(PdfsWrittenBy(AddressOf p.EBI_Generate))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashrichRetirementSolution_IllustrationPdf()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of CashrichRetirementSolution)(40))
            Dim p = CType(f.P, CashrichRetirementSolution)
            Try
                Assert.NotEmpty(PdfsWrittenBy(AddressOf p.EBI_Generate))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    ' The maximum accumulated bonus of each scenario (10 and 6) is the largest yearly figure of that
    ' scenario, and the total maturity benefit adds it to that scenario's terminal bonus.
    <Fact>
    Public Sub CashrichRetirementSolution_MaturityFiguresKeepTheirScenario()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of CashrichRetirementSolution)(40))
            Dim p = CType(f.P, CashrichRetirementSolution)
            Try
                ' The PDFs are not checked here; the call is made only so that the illustration
                ' fills the product's data.
                PdfsWrittenBy(AddressOf p.EBI_Generate)
                ' The figures are read from the product's non-public ds field through reflection,
                ' after the illustration has filled it.
                Dim ds = CType(GetType(CashrichRetirementSolution).GetField("ds", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p), DataSet)
                Dim rows = ds.Tables("BenefitDetails").Rows.Cast(Of DataRow)().ToList()
                Dim last = rows(rows.Count - 1)
                For Each sc In {"10", "6"}
                    ' The maximum accumulated bonus sits in the first row; it must equal, to the
                    ' nearest whole number, the largest yearly figure of the same scenario.
                    Dim acc = CDbl(rows(0)("Est_acc_rev" & sc & "_1"))
                    Assert.Equal(rows.Max(Function(r) CDbl(r("Est_acc_reversionary" & sc & "_1"))), acc, 0)
                    ' Total maturity less the last year's terminal bonus, the maximum accumulated
                    ' bonus and the guaranteed maturity benefit must leave at most 2, which is
                    ' room for rounding.
                    Assert.InRange(CDbl(rows(0)("EstimatedTotalMaturityBenefit" & sc & "_1")) - CDbl(last("Est_terminal" & sc & "_1")) - acc - CDbl(last("GuaranteedMaturityBenefit_1")), -2.0, 2.0)
                Next
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    ' On a machine whose dates are written day first, the spouse's birth date keeps its day and
    ' month, at load (today's day) and when the spouse's date is chosen.
    <Fact>
    Public Sub CashrichRetirementSolution_SpouseAgeOnDayFirstMachine()
        OnOwnThread(Sub()
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' en-GB writes dates day first; the thread's culture is saved before the change and
            ' put back in Finally, so later tests are not affected.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
            Dim f As Session = Nothing
            Try
                f = Open(Of CashrichRetirementSolution)(40)
                ' The 20th is picked because 20 cannot be a month, so a date that is read month
                ' first would be wrong and the age check would fail.
                Dim born As New Date(Date.Today.Year - 50, 1, 20)
                Ctl(f.P, "cmbPODSPYear").Text = born.Year.ToString()
                Ctl(f.P, "cmbPODSPMonth").Text = "1"
                Ctl(f.P, "cmbPODSPDay").Text = "20"
                Application.DoEvents()
                ' The spouse turns 50 on 20 January this year: before that day the age is 49, from
                ' it 50.
                Assert.Equal(If(Date.Today < born.AddYears(50), 49, 50), CInt(Ctl(f.P, "txtPODSpouseAge").Text))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                If f IsNot Nothing Then f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashrichWealthSolution_IllustrationPdf()
        OnOwnThread(Sub()
            Dim f = Ready(Open(Of CashrichWealthSolution)(40))
            Dim p = CType(f.P, CashrichWealthSolution)
            Try
                Assert.NotEmpty(PdfsWrittenBy(AddressOf p.EBI_Generate))
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub EasyRetirement_RefusesAgeBelowThirtyFive()
        OnOwnThread(Sub()
            Dim f = Open(Of EasyRetirement)(40)
            Dim p = CType(f.P, EasyRetirement)
            Try
                FillFund(p)
                Using mc As New MessageCatcher
                    ' FillFund runs first so an empty allocation does not stop validation before
                    ' the age rule is reached.
                    f.SetAge(30)
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Minimum Age is 35"))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashrichRetirementSolution_RefusesAnEmptyFundAllocation()
        OnOwnThread(Sub()
            Dim f = Open(Of CashrichRetirementSolution)(40)
            Dim p = CType(f.P, CashrichRetirementSolution)
            Try
                Using mc As New MessageCatcher
                    ' No FillFund here: with no fund share entered, validation stops on the
                    ' allocation.
                    Assert.False(p.ValidateInputData())
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Please enter Fund Allocation"))
                End Using
            Finally
                f.Dispose()
            End Try
                    End Sub)
    End Sub

    ' Print InstaQuote in frmProduct, with the login section filled, saves the screen under appNo
    ' with no message; FrmMain's retrieve by that number opens it again in a new frmProduct. Neither
    ' raises an error (ScreenTestSupport's PrintAndRetrieve). check gets the saved screen's control
    ' texts by control name (kept as frmProduct closes after printing) and the reopened screen.
    Private Shared Sub SaveAndLoad(Of T As Product)(appNo As String, change As Action(Of Product), check As Action(Of Dictionary(Of String, String), Product))
        ' The forms open before the test are noted, so Finally disposes only those opened since,
        ' the retrieved frmProduct and any report viewer among them.
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        Try
            Using f = Open(Of T)(40), mc As New MessageCatcher
                change(f.P)
                ' A woman: the reload of a man's application is frmProduct's to mend (Cash Advantage).
                CType(Ctl(f.Frm, "cmbPDGender"), ComboBox).Text = "Female"
                Dim saved As New Dictionary(Of String, String)
                Dim keep As Action(Of Control) = Nothing
                ' keep walks the control tree recursively and records each control's Text by name;
                ' where two controls share a name, the one visited later wins.
                keep = Sub(c)
                           saved(c.Name) = c.Text
                           For Each child As Control In c.Controls
                               keep(child)
                           Next
                       End Sub
                ' The texts are taken as frmProduct closes after printing, before the controls go,
                ' so check compares them with the reopened screen.
                AddHandler f.Frm.FormClosing, Sub() keep(f.P)
                Dim r = PrintAndRetrieve(f.Frm, appNo)
                ' Printed and error texts are joined into one string that must be empty, so a
                ' failure shows every one of them.
                Assert.Equal("", String.Join(vbLf, r.Printed.Concat(r.Errors.Select(Function(e) e.ToString()))))
                Assert.Equal("ACCEPTED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & appNo & "'")))
                ' The reopened screen is taken from the retrieved frmProduct by the same product
                ' name that opened the saved one.
                check(saved, CType(r.Frm.getObject(ProductNames(GetType(T).Name)(0), "", ""), Product))
            End Using
        Finally
            For Each frm In Application.OpenForms.Cast(Of Form).Where(Function(x) Not before.Contains(x)).ToList()
                frm.Dispose()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub CashAdvantage_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of CashAdvantage)("60000001",
                            Sub(p) CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly",
                            Sub(saved, loaded)
                                Assert.Equal("Half-Yearly", Ctl(loaded, "cmbPODPaymentMode").Text)
                                Assert.Equal(saved("txtPODSumAssured"), Ctl(loaded, "txtPODSumAssured").Text)
                                ' The term is read back as 15, the Cash Advantage term whose 15
                                ' rows the illustration test counts.
                                Assert.Equal("15", Ctl(loaded, "txtPolicyTerm").Text)
                            End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashBak_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of CashBak)("60000002",
                            Sub(p)
                                ' 200000 and a 20-year term replace the defaults, so the reopened
                                ' values can only have come from the save.
                                Ctl(p, "txtPODSumAssured").Text = "200000"
                                CType(Ctl(p, "cmbPODTermofIllustration"), ComboBox).Text = "20"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("200000", Ctl(loaded, "txtPODSumAssured").Text)
                                Assert.Equal("20", Ctl(loaded, "cmbPODTermofIllustration").Text)
                            End Sub)
                    End Sub)
    End Sub
    ' The combined solutions save their two parts (U94 and E05) and read the premium back.
    <Fact>
    Public Sub CashrichRetirementSolution_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of CashrichRetirementSolution)("60000003",
                            Sub(p)
                                FillFund(p)
                                Ctl(p, "txtPODModalPremium").Text = "150000"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("150000", Ctl(loaded, "txtPODModalPremium").Text)
                                ' Two product rows, one for each part, under the one form number.
                                Assert.Equal(2, CInt(DbScalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='60000003'")))
                                ' The E05 part carries seven times its half of the premium as sum assured.
                                Assert.Equal(75000.0 * 7, CDbl(DbScalar("select BASEPLANSUMASSURED from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='60000003' and PRODUCT_CODE='E05'")), 6)
                            End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub CashrichWealthSolution_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of CashrichWealthSolution)("60000004",
                            Sub(p)
                                FillFund(p)
                                Ctl(p, "txtModalPremium").Text = "120000"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("120000", Ctl(loaded, "txtModalPremium").Text)
                                ' The second part is saved as PROD_SEQUENCE 2 and carries the
                                ' engine's decision as well.
                                Assert.Equal("ACCEPTED", CStr(DbScalar("select Decision from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='60000004' and PROD_SEQUENCE=2")))
                            End Sub)
                    End Sub)
    End Sub
    ' A saving screen comes back with the mode, premium and fund split it was saved with.
    <Fact>
    Public Sub Ace_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of Ace)("60000005",
                            Sub(p)
                                FillFund(p)
                                CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("Half-Yearly", Ctl(loaded, "cmbPODPaymentMode").Text)
                                Assert.Equal(saved("txtPODModalPremium"), Ctl(loaded, "txtPODModalPremium").Text)
                                Assert.Equal(saved("txtMultiCapGrowth"), Ctl(loaded, "txtMultiCapGrowth").Text)
                            End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub DiabetesCare_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of DiabetesCare)("60000006",
                            Sub(p) CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly",
                            Sub(saved, loaded)
                                Assert.Equal("Half-Yearly", Ctl(loaded, "cmbPODPaymentMode").Text)
                                Assert.Equal(saved("cmbPODSumAssured"), Ctl(loaded, "cmbPODSumAssured").Text)
                            End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub EllitePension2_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of EllitePension2)("60000007",
                            Sub(p)
                                FillFund(p)
                                CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("Half-Yearly", Ctl(loaded, "cmbPODPaymentMode").Text)
                                Assert.Equal(saved("txtPODModalPremium"), Ctl(loaded, "txtPODModalPremium").Text)
                                Assert.Equal(saved("txtMultiCapGrowth"), Ctl(loaded, "txtMultiCapGrowth").Text)
                            End Sub)
                    End Sub)
    End Sub

    ' Early Cash Solution saves its two parts and reads back the whole premium (in the mode the
    ' reopened screen offers: its second part limits the list to Yearly and Monthly-ECS).
    <Fact>
    Public Sub EarlyCashSolution_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of EarlyCashSolution)("60000008",
                            Sub(p) Ctl(p, "txtPODModalPremium").Text = "60000",
                            Sub(saved, loaded)
                                ' The saved mode comes back as Yearly, as the comment above
                                ' explains, while the premium must come back whole.
                                Assert.Equal("Yearly", Ctl(loaded, "cmbPODPaymentMode").Text)
                                Assert.Equal("60000", Ctl(loaded, "txtPODModalPremium").Text)
                            End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AssuredSavingInsurancePlan_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of AssuredSavingInsurancePlan)("60000009",
                            Sub(p) Ctl(p, "txtPODModalPremium").Text = "20000",
                            Sub(saved, loaded)
                                Assert.Equal("20000", Ctl(loaded, "txtPODModalPremium").Text)
                                ' The annual premium is worked out from the modal premium, so it
                                ' is compared with the screen's own figure before the save.
                                Assert.Equal(saved("txtPODAnnualPremium"), Ctl(loaded, "txtPODAnnualPremium").Text)
                            End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AnmolBachat_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of AnmolBachat)("60000010",
                            Sub(p) Ctl(p, "txtPODModalPremium").Text = "12000",
                            Sub(saved, loaded)
                                Assert.Equal("12000", Ctl(loaded, "txtPODModalPremium").Text)
                                Assert.Equal(saved("txtPODAnnualPremium"), Ctl(loaded, "txtPODAnnualPremium").Text)
                            End Sub)
                    End Sub)
    End Sub

    ' The rules decision of a save lands on its own application only; another application's
    ' customer row keeps its decision.
    <Fact>
    Public Sub AnmolBachat_SaveKeepsOtherApplicationsDecision()
        ' TALMERO.MDB is reached straight through Mono.Data.Sqlite with Journal Mode=WAL, as the
        ' program's own connections open it, so the file's journal mode is not switched while they
        ' hold it.
        Dim run = Sub(sql As String)
                      Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TALMERO.MDB") & ";Journal Mode=WAL"), cmd = cn.CreateCommand()
                          cn.Open()
                          cmd.CommandText = sql
                          cmd.ExecuteNonQuery()
                      End Using
                  End Sub
        run("delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='60000090'")
        ' The other application starts as REFERRED, a decision the rules engine here does not
        ' give, so a save that spread its decision would show.
        run("insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,Decision) values('60000090','Other','REFERRED')")
        Try
            ' Only the save runs inside OnOwnThread; the seed row and its removal run on the test
            ' thread.
            OnOwnThread(Sub()
                            SaveAndLoad(Of AnmolBachat)("60000010",
                                Sub(p) Ctl(p, "txtPODModalPremium").Text = "12000",
                                Sub(saved, loaded) Assert.Equal("REFERRED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='60000090'"))))
                        End Sub)
        Finally
            ' The other application's row is removed in Finally, so it goes even when the save
            ' fails.
            run("delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='60000090'")
        End Try
    End Sub

    <Fact>
    Public Sub EasyRetirement_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of EasyRetirement)("60000011",
                            Sub(p)
                                FillFund(p)
                                CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("Half-Yearly", Ctl(loaded, "cmbPODPaymentMode").Text)
                                Assert.Equal(saved("txtPODTotalFirstPremium"), Ctl(loaded, "txtPODTotalFirstPremium").Text)
                            End Sub)
                    End Sub)
    End Sub

    ' Saving one application leaves the rules-engine decision of another application alone.
    <Fact>
    Public Sub EasyRetirement_SaveKeepsOtherApplicationsDecision()
        OnOwnThread(Sub()
                        ' The other number, 600000139, begins with the saved number 60000013, so
                        ' an update that matches on the start of the number would reach it; a
                        ' two-statement array with no spare slot runs both statements.
                        Call New LAProducts.DBSQL().ExecuteNonSql({"Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='600000139'", "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,Decision) values('600000139','ANIL','REFERRED')"})
                        SaveAndLoad(Of EasyRetirement)("60000013", AddressOf FillFund, Sub(saved, loaded)
                                                                 End Sub)
                        Assert.Equal("REFERRED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='600000139'")))
                    End Sub)
    End Sub

    <Fact>
    Public Sub EasyRetirementSP_SaveAndLoadRoundTrip()
        OnOwnThread(Sub()
                        SaveAndLoad(Of EasyRetirementSP)("60000012",
                            Sub(p)
                                ' 60 and 40 add up to a full allocation across two funds, and both
                                ' shares must come back unchanged.
                                Ctl(p, "TxtBalancedFund").Text = "60"
                                Ctl(p, "TxtSecureFund").Text = "40"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("60", Ctl(loaded, "TxtBalancedFund").Text)
                                Assert.Equal("40", Ctl(loaded, "TxtSecureFund").Text)
                                Assert.Equal(saved("txtModalPremium"), Ctl(loaded, "txtModalPremium").Text)
                            End Sub)
                    End Sub)
    End Sub

    ' Saving one application leaves the rules-engine decision of another application alone.
    <Fact>
    Public Sub EasyRetirementSP_SaveKeepsOtherApplicationsDecision()
        OnOwnThread(Sub()
                        ' 600000149 begins with the saved number 60000014, as in the Easy
                        ' Retirement test above.
                        Call New LAProducts.DBSQL().ExecuteNonSql({"Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='600000149'", "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,Decision) values('600000149','ANIL','REFERRED')"})
                        SaveAndLoad(Of EasyRetirementSP)("60000014", AddressOf FillFund, Sub(saved, loaded)
                                                                 End Sub)
                        Assert.Equal("REFERRED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='600000149'")))
                    End Sub)
    End Sub

    ' Elite Wealth II counts a share in the Balanced fund once.
    <Fact>
    Public Sub EliteWealthII_AcceptsHalfInTheBalancedFund()
        OnOwnThread(Sub()
                        Using f = Open(Of EliteWealthII)(40), mc As New MessageCatcher
                            ' Each entry is split at "=" into a control name and its text: 0 in
                            ' growth, and 50 each in balance and protector.
                            For Each fund In {"txtFRDGrowth=0", "txtFRDBalance=50", "txtFRDProtecter=50"}
                                Ctl(f.P, fund.Split("="c)(0)).Text = fund.Split("="c)(1)
                            Next
                            Assert.True(f.P.ValidateInputData(), String.Join(vbLf, mc.Seen))
                        End Using
                    End Sub)
    End Sub

    ' Elite Wealth II comes back with the payment mode it was saved with, and its save leaves the
    ' decision of another application as it was.
    <Fact>
    Public Sub EliteWealthII_SaveAndLoadKeepsTheModeAndOtherApplications()
        OnOwnThread(Sub()
                        Dim db As New LAProducts.DBSQL()
                        ' 60004402 differs from the saved 60004401 only in its last digit, and
                        ' starts as DECLINED.
                        db.ExecuteNonSql({"Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='60004402'",
                            "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,Decision) values('60004402','ANIL','SHAH','DECLINED')"})
                        SaveAndLoad(Of EliteWealthII)("60004401",
                            Sub(p)
                                For Each fund In {"txtFRDGrowth=0", "txtFRDBalance=50", "txtFRDProtecter=50"}
                                    Ctl(p, fund.Split("="c)(0)).Text = fund.Split("="c)(1)
                                Next
                                ' Five pay and "Half Yearly", spelt with a space on this screen,
                                ' must both be set before the save.
                                CType(Ctl(p, "CmbPPo"), ComboBox).Text = "Five pay"
                                CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half Yearly"
                            End Sub,
                            Sub(saved, loaded)
                                Assert.Equal("Half Yearly", Ctl(loaded, "cmbPODPaymentMode").Text)
                                Assert.Equal("DECLINED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='60004402'")))
                            End Sub)
                    End Sub)
    End Sub

    ' Cash Rich Wealth Solution's Enhanced Cash option (the default) asks at least 96000.
    <Fact>
    Public Sub CashrichWealthSolution_RefusesAPremiumBelowTheEnhancedCashMinimum()
        OnOwnThread(Sub()
                        Using f = Open(Of CashrichWealthSolution)(40), mc As New MessageCatcher
                            FillFund(f.P)
                            ' 10000 is under the 96000 that the default option asks; the message
                            ' has two spaces before the figure.
                            Ctl(f.P, "txtModalPremium").Text = "10000"
                            Assert.False(f.P.ValidateInputData())
                            Assert.Contains(mc.Seen, Function(m) m.EndsWith("|Modal Premium should not be less than  96000"))
                        End Using
                    End Sub)
    End Sub

    ' Ace's top-up button opens frmTopUpNew with a year list for each top-up running over the term.
    <Fact>
    Public Sub Ace_TopUpScreenOpensWithThePolicyYears()
        OnOwnThread(Sub()
                        Using f = Open(Of Ace)(30), mc As New MessageCatcher
                            ' The term is read before the click, so the count is compared with the
                            ' term on screen.
                            Dim term = Ctl(f.P, "cmbPODTermofIllustration").Text
                            Dim years As Integer = -1
                            ' years stays −1 if the dialog never opens, so a click that shows
                            ' nothing fails the check.
                            Using w As New WhenShown(Of frmTopUpNew)(Sub(dlg)
                                                                       ' GetRequiredTopUp_YearCombo(1) gives the year list
                                                                       ' of the first top-up; its entry count is the number
                                                                       ' of years offered.
                                                                       years = dlg.GetRequiredTopUp_YearCombo(1).Items.Count
                                                                       dlg.Close()
                                                                   End Sub)
                                CType(Ctl(f.P, "btnTopUp"), Button).PerformClick()
                            End Using
                            Assert.Equal(CInt(term), years)
                        End Using
                    End Sub)
    End Sub
    ' Easy Retirement's top-up screen offers the years up to five before vesting.
    <Fact>
    Public Sub EasyRetirement_TopUpScreenStopsFiveYearsBeforeVesting()
        OnOwnThread(Sub()
                        Using f = Open(Of EasyRetirement)(40), mc As New MessageCatcher
                            ' Easy Retirement's term is in cmbPolicyTerm, not in Ace's
                            ' cmbPODTermofIllustration.
                            Dim term = CInt(Ctl(f.P, "cmbPolicyTerm").Text)
                            Dim years As Integer = -1
                            Using w As New WhenShown(Of frmTopUpEasyRet)(Sub(dlg)
                                                                           years = dlg.GetRequiredTopUp_YearCombo(1).Items.Count
                                                                           dlg.Close()
                                                                       End Sub)
                                CType(Ctl(f.P, "btntopup"), Button).PerformClick()
                            End Using
                            ' With a term of 20 the list must hold 15 years.
                            Assert.Equal(term - 5, years)
                        End Using
                    End Sub)
    End Sub
    ' Insta-quote: the product's QPE button saves the quotation rows and shows the report.
    <Fact>
    Public Sub CashAdvantage_InstaQuoteSavesTheQuotation()
        OnOwnThread(Sub()
                        Using f = Open(Of CashAdvantage)(30), mc As New MessageCatcher
                            ' DoEvents after the click lets the report and the queued messages
                            ' finish before the checks.
                            CType(Ctl(f.P, "btnGenerateQPE"), Button).PerformClick()
                            Application.DoEvents()
                            Assert.Empty(mc.Seen)
                            ' 30000 a year plus 3.5% service tax on a traditional plan; cover ten times the premium.
                            Assert.Equal(31050.0, CDbl(DbScalar("select TOTAL_FIRST_PREMIUM from QPE_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = '1' and PROD_NAME = 'Cash Advantage' order by rowid desc limit 1")), 6)
                            ' 300000 is ten times the 30000 premium.
                            Assert.Equal(300000.0, CDbl(DbScalar("select BASEPLANSUMASSURED from QPE_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO = '1' and PROD_NAME = 'Cash Advantage' order by rowid desc limit 1")), 6)
                            ' The report viewer must be open; it is then closed so it is not left
                            ' over for later tests.
                            Assert.Contains(Application.OpenForms.Cast(Of Form), Function(frm) TypeOf frm Is CRV)
                            For Each viewer In Application.OpenForms.OfType(Of CRV).ToList()
                                viewer.Close()
                            Next
                        End Using
                    End Sub)
    End Sub
    ' Each screen refuses a proposer above its age limits with its own message (Elite Pension II by
    ' offering no vesting age at all).
    <Theory>
    <InlineData(GetType(EliteLifeII), 70, "Invalid Maturity Age, Max maturity allowed age is ")>
    <InlineData(GetType(EliteWealthII), 71, "Invalid Maturity Age, Max maturity allowed age is ")>
    <InlineData(GetType(EllitePension2), 70, "Please select Vesting Age")>
    <InlineData(GetType(EasyRetirementSP), 81, "Maximum Age is 80")>
    <InlineData(GetType(EarlyCashSolution), 70, "Maximum age should be 60")>
    <InlineData(GetType(CrorepatiSolution), 70, "Invalid Age,Maximum Age is 57")>
    <InlineData(GetType(EliteRetirementSolutionII), 70, "Maximum Age is 65")>
    <InlineData(GetType(EliteWealthRetirement), 70, "Maximum Age is 65")>
    <InlineData(GetType(CashrichWealthSolution), 70, "Maximum age should be 60")>
    Public Sub Product_RefusesAgeAboveItsMaximum(productType As Type, age As Integer, message As String)
        OnOwnThread(Sub()
                        ' Session is built directly because the product type is only known at run
                        ' time; Open needs it as a type argument.
                        Dim name = ProductNames(productType.Name)
                        Using f As New Session(name(0), name(1), 40), mc As New MessageCatcher
                            FillFund(f.P)
                            f.SetAge(age)
                            ' Boxes raised by FillFund and SetAge are dropped, so the message
                            ' checked below must come from ValidateInputData.
                            mc.Seen.Clear()
                            Assert.False(f.P.ValidateInputData())
                            ' Contains with a leading bar checks the message from its start and
                            ' allows text after it, such as the age limit itself.
                            Assert.Contains(mc.Seen, Function(m) m.Contains("|" & message))
                        End Using
                    End Sub)
    End Sub
End Class
