Imports LAProducts
Imports LoginAssistant

' Product screens of group 2 (F to H), each opened as FrmMain opens it (frmProduct, LoadProduct,
' SetDefault, the screen frmProduct's getObject hands out); message boxes are caught and closed so
' a refused input can be checked by its text. The values come from the shipped binary.dat and
' TALMERO.MDB (data/binary/<Class>.txt, data/sql/<Class>.sql).
Public Class ProductsGroup2Tests

    ' A product screen opened as FrmMain's product list ("products") or iSolutions list ("combo")
    ' opens it: frmProduct with Tag "New", LoadProduct, objfMain, SetDefault, Show. The proposer
    ' (Test Person, male as SetDefault leaves him) is then born `age` years ago, chosen in
    ' frmProduct's date of birth lists.
    Private Class Session
        Implements IDisposable
        ''' <summary>
        ''' The FrmMain handed to the product form as objfMain; Host shows it before the product
        ''' screen is loaded, and Dispose releases it after the product form.
        ''' </summary>
        Public ReadOnly Main As New FrmMain()
        ''' <summary>
        ''' The frmProduct that loads the screen; its getObject hands out the Product that P holds
        ''' and the tests drive.
        ''' </summary>
        Public ReadOnly Frm As New frmProduct()
        ''' <summary>
        ''' Nothing until Host assigns the screen from getObject; Dispose checks for that before
        ''' clearing the life-assured details.
        ''' </summary>
        Public P As Product
        ''' <summary>
        ''' Clears the shared life-assured details, then releases the product form before the main
        ''' form it was given as objfMain.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The life-assured section is shared by all screens; the next test starts afresh.
            If P IsNot Nothing Then P.ClearLADetails()
            Frm.Dispose()
            Main.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Opens the screen for product type T and returns the session that owns both forms; the caller
    ''' disposes it, which each test here does in a Finally block. T's type name is the key into
    ''' ProductNames, so a product class missing from that table throws KeyNotFoundException before
    ''' any form is shown. Entry 0 is the name given to both LoadProduct and getObject, and entry 1
    ''' is the list name set as ProdType. Messages shown during setup are closed unread. The only
    ''' check that can fail a finished setup is the age assertion after the catcher closes.
    ''' </summary>
    Private Shared Function Host(Of T As Product)(ByRef p As T, age As Integer) As Session
        Dim name = ProductNames(GetType(T).Name)
        Dim s As New Session
        Using New MessageCatcher
            ' Showing FrmMain and pumping messages first lets its Load handlers finish before the
            ' product form is tied to it through objfMain.
            s.Main.Show()
            Application.DoEvents()
            s.Frm.Tag = "New"
            ' Entry 1 of the ProductNames pair ("products" or "combo") tells the product form
            ' which list it was opened from, and it is set before LoadProduct runs.
            s.Frm.ProdType = name(1)
            ' LoadProduct takes the display name from ProductNames, and getObject below is given
            ' the same string. Both have to match the Product table's entry for the screen to be
            ' found and handed out.
            s.Frm.LoadProduct(name(0), 1, True, "")
            s.Frm.objfMain = s.Main
            s.Frm.SetDefault()
            s.Frm.Show()
            Application.DoEvents()
            ' getObject returns the loaded screen as Object. It is cast to Product for the
            ' session's cleanup and then to T for the caller, so a name that loads a screen of
            ' another class fails here with InvalidCastException.
            s.P = CType(s.Frm.getObject(name(0), "", ""), Product)
            p = CType(s.P, T)
            Ctl(s.Frm, "txtPDFirstName").Text = "Test"
            Ctl(s.Frm, "txtPDLastName").Text = "Person"
            ' Ten days past the birthday keeps both a last-birthday and a nearest-birthday count
            ' at the requested age. For example, age 30 gives a date 30 years and 10 days back, so
            ' the proposer turned 30 ten days ago and counts as 30 either way, with no birthday
            ' falling today.
            Dim born = Date.Today.AddYears(-age).AddDays(-10)
            ' The year, month and day lists are set by text in that order; the DoEvents that
            ' follows lets their change handlers refresh the screen's age before p.Age is read
            ' below.
            CType(Ctl(s.Frm, "cmbPDYear"), ComboBox).Text = born.Year.ToString()
            CType(Ctl(s.Frm, "cmbPDMonth"), ComboBox).Text = born.Month.ToString()
            CType(Ctl(s.Frm, "cmbPDDay"), ComboBox).Text = born.Day.ToString()
            Application.DoEvents()
        End Using
        ' Checked after the catcher has closed, so a date that did not produce the requested age
        ' stops the test here, before any of its own steps run.
        Assert.Equal(age, CInt(p.Age))
        Return s
    End Function

    ' The names the Product table lists the screens under, and the list each one is in.
    Private Shared ReadOnly ProductNames As New Dictionary(Of String, String()) From {
        {"GuaranteedWealthProtector", {"Guaranteed Wealth Protector", "products"}},
        {"ForeverLife", {"ForeverLife RP", "products"}},
        {"FutureSecure", {"Future Secure", "products"}},
        {"GSIP", {"Guaranteed Savings Insurance Plan", "products"}},
        {"HomeProtect", {"HomeProtect", "products"}},
        {"GIncomePlan", {"Guaranteed Income Plan", "products"}},
        {"HospitalCareII", {"Hospital Care II", "products"}},
        {"HealthSaver", {"Health Saver", "products"}},
        {"HSFutureSecure", {"Health Saver Future Secure", "products"}},
        {"HealthProtector", {"Health Protector", "products"}},
        {"ForeverIncome", {"Retirement Income Solution", "combo"}},
        {"GSIPLakhpati", {"Lakhpati Solution", "combo"}},
        {"FamilyIncomeSolutionAggressive", {"Family Income Solution Aggressive", "combo"}},
        {"FamilyIncomeSolutionModerate", {"Family Income Solution Moderate", "combo"}},
        {"FamilyIncomeSolutionConservative", {"Family Income Solution Conservative", "combo"}},
        {"FamilyIncomeSolution2Aggressive", {"Family Income Solution II - Aggressive", "combo"}},
        {"FamilyIncomeSolution2Conservative", {"Family Income Solution II - Conservative", "combo"}},
        {"GrandParentGiftingSolutionAggressive", {"Grand Parent Gifting Solution - Aggressive", "combo"}},
        {"GrandParentGiftingSolutionModerate", {"Grand Parent Gifting Solution - Moderate", "combo"}},
        {"GrandParentGiftingSolutionConservative", {"Grand Parent Gifting Solution - Conservative", "combo"}},
        {"GrandParentSolutionConservative", {"Wealth Protection Solution Conservative", "combo"}}
    }

    ' Sets a control's text as a user would, closing any message its change handlers show.
    Private Shared Sub Enter(p As Control, name As String, text As String)
        ' The messages caught here are discarded, not returned; a test that needs a refusal calls
        ' Refused afterwards. It works for combo boxes too, whose Text is set to an entry such as
        ' Half-Yearly or One Pay.
        Using New MessageCatcher
            Ctl(p, name).Text = text
            Application.DoEvents()
        End Using
    End Sub

    ' Leaves a control as a user would (its Validated handlers run), closing any message shown.
    Private Shared Sub Leave(p As Control, name As String)
        Using New MessageCatcher
            ' OnValidated is Control's protected method that raises the Validated event, so it is
            ' reached by reflection. This runs the control's Validated handlers without moving
            ' focus; Validating handlers are not raised.
            GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(p, name), {EventArgs.Empty})
            Application.DoEvents()
        End Using
    End Sub

    ' Runs ValidateInputData and returns the messages it showed.
    Private Shared Function Refused(p As Product) As List(Of String)
        ' The refusal itself is asserted first, so a screen that accepts the input fails here
        ' instead of at the caller's Contains. Callers compare whole entries, the caption and the
        ' text joined by a bar, so the caption's dash character (hyphen or en dash) and any
        ' trailing space must match exactly.
        Using mc As New MessageCatcher
            Assert.False(p.ValidateInputData())
            Return mc.Seen
        End Using
    End Function

    ' Validates (no message) and writes the illustration.
    Private Shared Sub ValidAndEbi(p As Product)
        ' Validation and EBI_Generate share one catcher, so a message from either step fails the
        ' final check. Validation is asserted first, so a refused input stops the test before
        ' anything is written.
        Using mc As New MessageCatcher
            Assert.True(p.ValidateInputData())
            p.EBI_Generate()
            Application.DoEvents()
            Assert.Empty(mc.Seen)
        End Using
    End Sub

    ' Validates (no message), writes the illustration and returns the PDF it made in the program
    ' folder's PDFs folder (Product.CreatePDF names it after the screen). Opening the PDF needs a
    ' desktop viewer; where there is none the product reports that, so those messages are not checked.
    Private Shared Function EbiPdf(p As Product) As IO.FileInfo
        ' Only files written from one second before this call onward are counted, so a PDF left by
        ' an earlier test under the same name pattern is not returned. Among those files the
        ' newest is chosen, and Nothing is returned when none was written.
        Dim since As Date = Date.Now.AddSeconds(-1)
        Using mc As New MessageCatcher
            Assert.True(p.ValidateInputData())
            ' Seen is checked between validation and generation only. Messages raised while
            ' generating, such as the one about a missing PDF viewer, are closed but never
            ' examined.
            Assert.Empty(mc.Seen)
            p.EBI_Generate()
            Application.DoEvents()
        End Using
        ' The PDFs folder under the program folder. GetFiles throws DirectoryNotFoundException if
        ' it was never created. The file pattern uses p.Name, the screen control's own name,
        ' followed by _EBI_.
        Dim folder As New IO.DirectoryInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PDFs"))
        Return folder.GetFiles(p.Name & "_EBI_*.pdf").Where(Function(x) x.LastWriteTime >= since).OrderBy(Function(x) x.LastWriteTime).LastOrDefault()
    End Function

    ' Writes the illustration of a product that builds its own PDF under the program folder and
    ' then opens it; without a desktop viewer the opening fails (Win32Exception), which is not the
    ' product's concern here. Returns the newest PDF whose name starts with prefix.
    Private Shared Function OwnPdf(p As Product, prefix As String) As IO.FileInfo
        ' ApplicationBase is read as the products read it, so the paths built below match theirs
        ' character for character.
        Dim baseDir As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' The products join "Images\" and "/PDFs" to this folder as it is given; under the test
        ' runner it has no trailing separator, so the program folder's images are put where that
        ' joined path points.
        Dim images As String = baseDir & "Images"
        ' With a base folder ending in bin and no separator, images names a sibling folder
        ' "binImages". The files of bin\Images are copied there. Had the base ended in a
        ' separator, both paths would be the same existing folder and nothing would be copied. The
        ' copy only happens when the folder is first created, so images added later are not
        ' carried over.
        If Not IO.Directory.Exists(images) Then
            IO.Directory.CreateDirectory(images)
            For Each img In IO.Directory.GetFiles(IO.Path.Combine(baseDir, "Images"))
                IO.File.Copy(img, IO.Path.Combine(images, IO.Path.GetFileName(img)))
            Next
        End If
        Dim since As Date = Date.Now.AddSeconds(-1)
        Using mc As New MessageCatcher
            Assert.True(p.ValidateInputData())
            Assert.Empty(mc.Seen)
            Try
                ' Only Win32Exception is caught, which is what opening the finished PDF raises
                ' without a desktop viewer. Any other exception from generating still fails the
                ' test.
                p.EBI_Generate()
            Catch ex As System.ComponentModel.Win32Exception
            End Try
            Application.DoEvents()
        End Using
        ' A base without separator plus "/PDFs" reads like bin/PDFs, which Windows resolves to the
        ' same folder that this Combine gives, since it accepts the forward slash as a separator.
        Dim folder As New IO.DirectoryInfo(IO.Path.Combine(baseDir, "PDFs"))
        ' The prefix is followed by any characters, then the same one-second window and
        ' newest-file choice as in EbiPdf apply.
        Return folder.GetFiles(prefix & "*.pdf").Where(Function(x) x.LastWriteTime >= since).OrderBy(Function(x) x.LastWriteTime).LastOrDefault()
    End Function

    <Fact>
    Public Sub HospitalCareII_EbiWritesTheIllustrationRow()
        OnOwnThread(Sub()
            Dim p As HospitalCareII = Nothing
            Dim f = Host(p, 30)
            Try
                ' Generate EBI as the user clicks it: the row is written and the report opens in the
                ' report viewer (CRV, through the Crystal stand-in).
                Using mc As New MessageCatcher
                    ' The button is clicked as a user would click it, so the click handler's own
                    ' steps run instead of a direct EBI_Generate call; DoEvents lets the report
                    ' viewer open before Seen is checked.
                    CType(Ctl(p, "btnGenerateEBI"), Button).PerformClick()
                    Application.DoEvents()
                    Assert.Empty(mc.Seen)
                End Using
                ' The viewer is found by type among the application's open forms. It is closed
                ' here because Session disposes only FrmMain and frmProduct.
                Dim viewer = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeOf x Is CRV)
                Assert.NotNull(viewer)
                viewer.Close()
                ' Plan A, male, yearly: the age-30 rate of HCII_PremiumRates (2938), 12% service tax
                ' (353) and 3% cess on it (11) make the first premium 3302.
                Assert.Equal("2938", CStr(DbScalar("select c8 from HCII")))
                ' Worked example: 12% of 2938 is 352.56, rounded to 353, and 3% of 353 is 10.59,
                ' rounded to 11; 2938 + 353 + 11 = 3302. The stored figures are compared as text,
                ' so they must carry no decimals.
                Assert.Equal("3302", CStr(DbScalar("select c11 from HCII")))
                ' c1 holds the first and last names joined by one space, as Host entered them.
                Assert.Equal("Test Person", CStr(DbScalar("select c1 from HCII")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HospitalCareII_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As HospitalCareII = Nothing
            Dim f = Host(p, 56)
            Try
                ' Host has already checked that the screen shows 56, one year over the 55 in the
                ' message, so the refusal comes from validation and not from the date entry.
                Assert.Contains("Hospital Care II|Max Applicant age should be 55 years", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GSIP_EbiWritesOneRowPerPolicyYear()
        OnOwnThread(Sub()
            Dim p As GSIP = Nothing
            Dim f = Host(p, 30)
            Try
                ' Run with the screen's defaults only; no input is changed before validating and
                ' generating.
                ValidAndEbi(p)
                ' 7-pay, 15-year term: the sum assured is 7 yearly premiums of 18000.
                Assert.Equal(15, CInt(DbScalar("select count(*) from GSIP")))
                ' Worked example: 7 yearly premiums of 18000 give 7 × 18000 = 126000. The Year
                ' column is compared as the text '1', the first policy year.
                Assert.Equal("126000", CStr(DbScalar("select SumAssured from GSIP where Year='1'")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FutureSecure_EbiWritesOneRowPerPolicyYear()
        OnOwnThread(Sub()
            Dim p As FutureSecure = Nothing
            Dim f = Host(p, 30)
            Try
                ValidAndEbi(p)
                ' Ten rows come from the inputs exactly as SetDefault leaves them; nothing is
                ' entered first.
                Assert.Equal(10, CInt(DbScalar("select count(*) from FS")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FutureSecure_RefusesAgeBelowMinimum()
        OnOwnThread(Sub()
            Dim p As FutureSecure = Nothing
            Dim f = Host(p, 17)
            Try
                ' At 17 the proposer is one year short of the minimum entry age of 18.
                Assert.Contains("Future Secure|Min age at entry should be 18 years", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FutureSecure_ClearedRiderSumAssuredBecomesZero()
        OnOwnThread(Sub()
            Dim p As FutureSecure = Nothing
            Dim f = Host(p, 30)
            Try
                ' Deleting every digit of a rider's sum assured must not throw; the box reads 0.
                Enter(p, "txtFRDRiderSumAssured2", "")
                ' Enter's catcher would hide any message, so the test fails only on a thrown
                ' exception or on a box text other than "0".
                Assert.Equal("0", Ctl(p, "txtFRDRiderSumAssured2").Text)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GIncomePlan_EbiWritesOneRowPerPolicyYear()
        OnOwnThread(Sub()
            Dim p As GIncomePlan = Nothing
            Dim f = Host(p, 30)
            Try
                ValidAndEbi(p)
                ' Cover A, 7-pay, sum assured 100000: the age-30 rate of GIP_PremiumRate is 128 per
                ' 1000, so the yearly premium is 12800 and 8.5% of the cover is paid as income.
                Assert.Equal("12800", Ctl(p, "txtModalPrem").Text)
                ' Worked example: 128 per 1000 on 100000 is 128 × 100 = 12800, and 8.5% of 100000
                ' is 8500; both are compared as the boxes' text.
                Assert.Equal("8500", Ctl(p, "txtRegularIncome").Text)
                Assert.Equal(22, CInt(DbScalar("select count(*) from GIP")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GIncomePlan_LargerCoverLowersTheRate()
        OnOwnThread(Sub()
            Dim p As GIncomePlan = Nothing
            Dim f = Host(p, 30)
            Try
                ' From 300000 the rate drops by 5.9 per 1000: (128 - 5.9) x 300 = 36630.
                Enter(p, "txtSA", "300000")
                ' The premium is read straight after Enter, without Leave, so the screen
                ' recomputes it on the text change itself.
                Assert.Equal("36630", Ctl(p, "txtModalPrem").Text)
                ' Half-yearly: 2.6% loading, paid in two instalments.
                CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly"
                Enter(p, "txtSA", "100000")
                ' Worked example: 12800 with a 2.6% loading is 13132.8; halved for two instalments
                ' it is 6566.4, shown as 6566. Entering 100000 again after the mode change both
                ' restores the cover and causes a recalculation under the new mode.
                Assert.Equal("6566", Ctl(p, "txtModalPrem").Text)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GIncomePlan_RefusesCoverBAboveFiftyLakh()
        OnOwnThread(Sub()
            Dim p As GIncomePlan = Nothing
            Dim f = Host(p, 30)
            Try
                ' Index 1 is the list's second entry, the Life Cover B that the message names.
                ' 6000000 is 60 lakh, above the 50,00,000 limit. The expected text ends in a
                ' space, which must stay for Contains to match.
                CType(Ctl(p, "cmbLifeCover"), ComboBox).SelectedIndex = 1
                Enter(p, "txtSA", "6000000")
                Assert.Contains("Guaranteed Income Plan|Maximum Sum Assured for Life Cover B is Rs. 50,00,000 ", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HomeProtect_EbiWritesOneRowPerPolicyYear()
        OnOwnThread(Sub()
            Dim p As HomeProtect = Nothing
            Dim f = Host(p, 30)
            Try
                ValidAndEbi(p)
                ' Level cover for the 5-year loan: HP_LSA_LT_I_M gives 1.017 per 1000 at age 30, term
                ' 5, so 100000 costs 102 a year; with 12% service tax the first premium is 114.
                Assert.Equal(5, CInt(DbScalar("select count(*) from HP")))
                ' Worked example: 1.017 per 1000 on 100000 is 101.7, stored as 102; 102 plus 12%
                ' is 114.24, saved as 114 below.
                Assert.Equal("102", CStr(DbScalar("select c8 from HP where c1='1'")))
                ' The Combo row is found under the screen's own caption with its code, which
                ' differs from the ProductNames entry HomeProtect.
                Assert.Equal(114.0, CDbl(DbScalar("select FirstPremium from Combo where ProductName='HomeProtect (T33)'")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HomeProtect_RefusesCoverAboveTheLoan()
        OnOwnThread(Sub()
            Dim p As HomeProtect = Nothing
            Dim f = Host(p, 30)
            Try
                ' A cover of 150000 is more than the outstanding loan the screen holds by default,
                ' which is all this refusal depends on.
                Enter(p, "txtPODSumAssured", "150000")
                Assert.Contains("HomeProtect (T33)|Sum Assured cannot be greater than Outstanding Loan Amount", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HomeProtect_RefusesEmptyLoanTenure()
        OnOwnThread(Sub()
            Dim p As HomeProtect = Nothing
            Dim f = Host(p, 30)
            Try
                ' Emptying the tenure completes inside Enter without an exception; it is
                ' validation that refuses it.
                Enter(p, "txtLoanTenure", "")
                Assert.Contains("HomeProtect (T33)|Please Enter a valid Loan Tenure", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HealthSaver_EbiWritesOneRowPerYearToAgeHundred()
        OnOwnThread(Sub()
            Dim p As HealthSaver = Nothing
            Dim f = Host(p, 30)
            Try
                ValidAndEbi(p)
                ' From age 30 to age 100 gives 100 − 30 = 70 yearly rows; c3 of the first row is
                ' compared as the text 10000.
                Assert.Equal(70, CInt(DbScalar("select count(*) from HS")))
                Assert.Equal("10000", CStr(DbScalar("select c3 from HS where c1='1'")))
                ' The Lifecycle split at age 30 (LSRP_LCBPS, in percent) is shown and checks again.
                Assert.Equal("70", Ctl(p, "txtFRDGrowth").Text)
                ' The second validation and illustration run on the screen as the first pass left
                ' it, so the split it displayed must itself pass validation and generate without a
                ' message.
                ValidAndEbi(p)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HealthSaver_RefusesZeroPremium()
        OnOwnThread(Sub()
            Dim p As HealthSaver = Nothing
            Dim f = Host(p, 30)
            Try
                ' A premium of 0 gets the message asking for a premium to be entered, rather than
                ' passing on to a minimum-premium check.
                Enter(p, "txtPODModalPremium", "0")
                Assert.Contains("Health Saver|Please Enter Modal Premium", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HSFutureSecure_EbiWritesOneRowPerYearToAgeHundred()
        OnOwnThread(Sub()
            Dim p As HSFutureSecure = Nothing
            Dim f = Host(p, 30)
            Try
                ValidAndEbi(p)
                ' The same 70 rows from age 30 to age 100 as Health Saver, with the screen's
                ' default inputs.
                Assert.Equal(70, CInt(DbScalar("select count(*) from HSFS")))
                ' The Lifecycle split at age 30 (LSRP_LCBPS, in percent) is shown and checks again.
                Assert.Equal("70", Ctl(p, "txtFRDGrowth").Text)
                ValidAndEbi(p)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GuaranteedWealthProtector_EbiWritesBothScenarios()
        OnOwnThread(Sub()
            Dim p As GuaranteedWealthProtector = Nothing
            Dim f = Host(p, 30)
            Try
                ' Nothing is entered before generating; both scenarios come from the defaults
                ' alone.
                ValidAndEbi(p)
                ' Ten policy years for each of the two growth scenarios.
                Assert.Equal(20, CInt(DbScalar("select count(*) from WBII")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GuaranteedWealthProtector_RefusesPremiumBelowMinimum()
        OnOwnThread(Sub()
            Dim p As GuaranteedWealthProtector = Nothing
            Dim f = Host(p, 30)
            Try
                ' 40000 is 8000 short of the 48000 minimum; the One Pay insta-quote test later
                ' expects that same 48000 to be stored.
                Enter(p, "txtModalPremium", "40000")
                Assert.Contains("Guaranteed Wealth Protector|Minimum Modal Premium is 48000", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GuaranteedWealthProtector_EbiStoresFundSplitProjected()
        OnOwnThread(Sub()
            Dim p As GuaranteedWealthProtector = Nothing
            Dim f = Host(p, 30)
            Try
                ValidAndEbi(p)
                ' The fixed 35/65 split and its strategy, as projected, in every row.
                Assert.Equal(35.0, CDbl(DbScalar("select c19 from WBII where c71='1'")), 6)
                ' The third argument rounds both doubles to 6 decimals before comparing; c71 = '1'
                ' selects the first row.
                Assert.Equal(65.0, CDbl(DbScalar("select c25 from WBII where c71='1'")), 6)
                ' Trim drops any padding the stored text carries, so only the word itself is
                ' compared.
                Assert.Equal("Fixed", CStr(DbScalar("select c52 from WBII where c71='1'")).Trim())
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionAggressive_RefusesAgeBelowMinimum()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionAggressive = Nothing
            Dim f = Host(p, 30)
            Try
                ' Host at 30 puts the proposer five years under the minimum of 35; the test only
                ' asks that this message be among those shown.
                Assert.Contains("Family Income Solution – Aggressive|Minimum Age is 35", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionAggressive_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionAggressive = Nothing
            Dim f = Host(p, 40)
            Try
                ' A growth allocation of 100 goes in first. The Family Income Solution II
                ' Aggressive test shows that these screens refuse with a fund-allocation message
                ' when none is entered.
                Enter(p, "txtFRDGrowth", "100")
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                ' More than 1000 bytes shows that the PDF has content and is not an empty file.
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionModerate_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Try
                ' The Moderate screen validates and writes its PDF from its defaults, with no
                ' allocation entered.
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolution2Aggressive_RefusesMissingFundAllocation()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Aggressive = Nothing
            Dim f = Host(p, 40)
            Try
                ' Age 40 is inside the range, and no allocation has been entered; the test looks
                ' only for the fund-allocation message among those shown.
                Assert.Contains("Family Income Solution II – Aggressive|Please enter Fund Allocation", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionAggressive_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionAggressive = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionModerate_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                Dim pdf = EbiPdf(p)
                ' Only the file's presence is checked for this screen, not its size.
                Assert.NotNull(pdf)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GSIPLakhpati_PremiumForTheDesiredFundAndPdf()
        OnOwnThread(Sub()
            Dim p As GSIPLakhpati = Nothing
            Dim f = Host(p, 30)
            Try
                ' 500000 wanted after 7 yearly premiums: Lakhpati_Fundvalue_7 gives 43478 a year,
                ' raised to the next 100.
                Enter(p, "txtMaturity", "500000")
                ' Leave runs the Validated handlers of the wanted-fund box before the premium box
                ' is read; Enter alone only changed its text.
                Leave(p, "txtMaturity")
                ' Worked example: the yearly 43478 raised to the next 100 gives 43500.
                Assert.Equal("43500", Ctl(p, "txtPODModalPremium").Text)
                ' This screen writes its own PDF under the program folder, named with the Lakhpati
                ' prefix.
                Dim pdf = OwnPdf(p, "Lakhpati")
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverIncome_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As ForeverIncome = Nothing
            Dim f = Host(p, 35)
            Try
                ' At age 35 the proposer is above the minimum of 30 that the next test checks; the
                ' PDF this screen writes starts with GSIP_IA.
                Dim pdf = OwnPdf(p, "GSIP_IA")
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverIncome_RefusesAgeBelowMinimum()
        OnOwnThread(Sub()
            Dim p As ForeverIncome = Nothing
            Dim f = Host(p, 29)
            Try
                ' At 29 the proposer is one year under the minimum of 30.
                Assert.Contains("Retirement Income Solution|Minimum Age is 30", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionConservative_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Try
                ' Default inputs at age 40 are enough for this screen to validate and write a PDF
                ' of real size.
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolution2Conservative_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Conservative = Nothing
            Dim f = Host(p, 40)
            Try
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionConservative_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Try
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentSolutionConservative_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As GrandParentSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Try
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentSolutionConservative_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As GrandParentSolutionConservative = Nothing
            Dim f = Host(p, 51)
            Try
                ' At 51 the proposer is one year over the limit. The caption is Wealth Protection
                ' Solution with a hyphen, while the class is GrandParentSolutionConservative.
                Assert.Contains("Wealth Protection Solution - Conservative|Maximum Age is 50", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverLife_EbiWritesOneRowPerPolicyYear()
        OnOwnThread(Sub()
            Dim p As ForeverLife = Nothing
            Dim f = Host(p, 30)
            Try
                Using New MessageCatcher
                    ' The term list is changed inside its own catcher, so anything its change
                    ' handler shows is closed, and ValidAndEbi then still requires a silent
                    ' validation and generation.
                    CType(Ctl(p, "cmbPODTermofIllustration"), ComboBox).Text = "15"
                    Application.DoEvents()
                End Using
                ValidAndEbi(p)
                ' Sum assured 225000 for 15 years at 30: FEL_PremiumRatesBase gives 62.13 per 1000,
                ' less the volume discount of 1 per 1000 from 2 lakh, so 61.13 x 225 = 13754.25.
                Assert.Equal(15, CInt(DbScalar("select count(*) from FEL")))
                ' Worked example: 62.13 − 1 = 61.13 per 1000, and 61.13 × 225 = 13754.25; the
                ' value is compared to 2 decimals.
                Assert.Equal(13754.25, CDbl(DbScalar("select c2 from FEL where c1='1'")), 2)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverLife_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As ForeverLife = Nothing
            Dim f = Host(p, 61)
            Try
                ' The caption reads "Forever Life RP" with a space, unlike the ForeverLife RP name
                ' in ProductNames.
                Assert.Contains("Forever Life RP|Invalid Age", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HealthProtector_PremiumAndBenefitsForTheAge()
        OnOwnThread(Sub()
            Dim p As HealthProtector = Nothing
            Dim f = Host(p, 30)
            Try
                Using mc As New MessageCatcher
                    ' Only validation runs before the boxes are read; no illustration is generated
                    ' in this test.
                    Assert.True(p.ValidateInputData())
                    Assert.Empty(mc.Seen)
                End Using
                ' Option I is a fixed 13350 a year; the benefits are the age-30 row of HPRates.
                Assert.Equal("13350", Ctl(p, "txtAnnualPremium").Text)
                ' 6500 is the same figure the EBI test below expects in column C7 of ICII.
                Assert.Equal("6500", Ctl(p, "txtHealthReimburse").Text)
                Assert.Equal("120000", Ctl(p, "txtHolderIBR").Text)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub
    <Fact>
    Public Sub HealthProtector_EbiWritesTheIllustrationRow()
        OnOwnThread(Sub()
            Dim p As HealthProtector = Nothing
            Dim f = Host(p, 30)
            Try
                ' Generate EBI as the user clicks it: the row goes into ICII and the option I report
                ' opens in the report viewer.
                Using mc As New MessageCatcher
                    CType(Ctl(p, "btnGenerateEBI"), Button).PerformClick()
                    Application.DoEvents()
                    Assert.Empty(mc.Seen)
                End Using
                Dim viewer = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeOf x Is CRV)
                Assert.NotNull(viewer)
                viewer.Close()
                ' C1 holds the title joined to the first name with no space; SetDefault's male
                ' proposer gets Mr.
                Assert.Equal("Mr.Test", CStr(DbScalar("select C1 from ICII")))
                Assert.Equal("6500", CStr(DbScalar("select C7 from ICII")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub
    ' The insta-quote steps of Product.QPE without its report: the Sample.xml set filled by
    ' WriteApplicantData/WriteProductData, then InsertApplicantData("QPE").
    Private Shared Sub InstaQuote(p As Product)
        ' Both quote tables are emptied first, so the unfiltered selects in the tests read only
        ' this quote's rows.
        DbScalar("delete from QPE_LA_CUSTOMER_DETAILS")
        DbScalar("delete from QPE_LA_PRODUCT_DETAILS")
        Using mc As New MessageCatcher
            ' The login section (application number not yet given, proofs), as frmProduct passes it on.
            p.AppNo = ""
            p.AddressPhotoProof = "Aadhaar Card"
            p.IdentityProof = "Aadhaar Card"
            p.IncomeProof = "Bank Statement - 6 Months"
            ' Validation is asserted before GenerateQPE(True), unlike SaveAndReload, which passes
            ' False. InsertApplicantData then saves under "QPE", and the tests read its product
            ' row by PROD_SEQUENCE = 1.
            Assert.True(p.ValidateInputData())
            p.GenerateQPE(True)
            p.InsertApplicantData("QPE", 1)
            ' Checked once at the end, so a message from validation, generation or saving all fail
            ' the quote.
            Assert.Empty(mc.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionAggressive_InstaQuoteSavesApplicantAndProduct()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionAggressive = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                InstaQuote(p)
                Assert.Equal("Test", CStr(DbScalar("select FIRST_NAME from QPE_LA_CUSTOMER_DETAILS")))
                ' The stored premium must equal the screen's own box. Both are compared as
                ' numbers, so how the stored value is formatted does not matter.
                Assert.Equal(CDbl(Ctl(p, "txtModalPremium").Text), CDbl(DbScalar("select MODALPREMIUM from QPE_LA_PRODUCT_DETAILS where PROD_SEQUENCE=1")))
                Assert.Equal(1.0, CDbl(DbScalar("select MAXIMISER from QPE_LA_PRODUCT_DETAILS")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GuaranteedWealthProtector_InstaQuoteSavesApplicantAndProduct()
        OnOwnThread(Sub()
            Dim p As GuaranteedWealthProtector = Nothing
            Dim f = Host(p, 30)
            Try
                ' One Pay is picked through Enter so its change handler runs before the quote; the
                ' stored premium is then the 48000 minimum.
                Enter(p, "cmbPremPayOption", "One Pay")
                InstaQuote(p)
                Assert.Equal("Test", CStr(DbScalar("select FIRST_NAME from QPE_LA_CUSTOMER_DETAILS")))
                Assert.Equal(48000.0, CDbl(DbScalar("select MODALPREMIUM from QPE_LA_PRODUCT_DETAILS where PROD_SEQUENCE=1")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub
    ' Print quotation and save, as frmProduct does it for an application number: the Sample.xml set
    ' goes through the rules-engine stand-in (Run.bat in the program folder), InsertApplicantData
    ' ("PQS") saves the rows, and a fresh screen loads them back by the application number the
    ' engine gave. Returns that fresh screen.
    Private Shared Function SaveAndReload(Of T As Product)(p As T, age As Integer, ByRef again As Session) As T
        Using mc As New MessageCatcher
            ' 12345678 is the form number that every PQS query in this class filters on. The other
            ' login values are the ones that LoginSectionBack and the reload tests expect to come
            ' back.
            p.AppNo = "12345678"
            p.MicrCode = "400002003"
            p.PinCode = "400001"
            p.TotalFPD = "50000"
            p.AddressPhotoProof = "Aadhaar Card"
            p.IdentityProof = "Aadhaar Card"
            p.IncomeProof = "Bank Statement - 6 Months"
            Assert.True(p.ValidateInputData())
            ' False here, where InstaQuote passes True; the rows are then saved under "PQS" with
            ' sequence 1.
            p.GenerateQPE(False)
            p.InsertApplicantData("PQS", 1)
            Assert.Empty(mc.Seen)
        End Using
        ' The application number is found by form number and sequence 1 and must not be empty;
        ' LoadDataonProduct below takes this number, not the form number.
        Dim appNumber As String = CStr(DbScalar("select APPLICATION_NUMBER from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678' and PROD_SEQUENCE=1"))
        Assert.False(String.IsNullOrEmpty(appNumber))
        Assert.Equal("Test", CStr(DbScalar("select FIRST_NAME from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='12345678'")))
        Dim fresh As T = Nothing
        ' The fresh screen comes from Host with the same age, so it starts from defaults and
        ' passes the age check before loading. Its session reaches the caller through again, and
        ' the caller disposes it in Finally.
        again = Host(fresh, age)
        Using New MessageCatcher
            ' Messages shown while loading are closed unread; the callers judge the load by the
            ' values it restored.
            fresh.LoadDataonProduct(appNumber)
        End Using
        Return fresh
    End Function

    ' ScreenTestSupport's PrintAndRetrieve: no message while printing, one saved row and no error.
    ' Returns the screen of the frmProduct the retrieve opened.
    Private Shared Function PrintAndRetrieve(Of T As Product)(f As Session, ByRef opened As frmProduct, p As T) As T
        ' opened is set before any assertion, so the caller's Finally can dispose the retrieved
        ' form even if one of them fails.
        Dim r = ScreenTestSupport.PrintAndRetrieve(f.Frm, "12345678")
        opened = r.Frm
        Assert.Empty(r.Printed)
        ' Exactly one product row for the form number means the print saved once, not twice.
        Assert.Equal(1, CInt(DbScalar("select count(*) from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")))
        Assert.Empty(r.Errors)
        ' The same ProductNames name used by Host makes the reopened form hand out its screen,
        ' cast directly to T.
        Return CType(opened.getObject(ProductNames(GetType(T).Name)(0), "", ""), T)
    End Function

    ' The login section as SaveAndReload gave it, read back by the fresh screen.
    Private Shared Sub LoginSectionBack(again As Product)
        Assert.Equal("400002003", CStr(again.MicrCode))
        Assert.Equal("50000", CStr(again.TotalFPD))
        ' The proof is read from the combo box, so the load must have set the list's text and not
        ' only a property.
        Assert.Equal("Aadhaar Card", CType(Ctl(again, "cmbLAIdentityProof"), ComboBox).Text)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionAggressive_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionAggressive = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "txtFRDGrowth", "100")
                Dim again = SaveAndReload(p, 40, s2)
                ' Every login value that SaveAndReload set is compared here, including the address
                ' proof list.
                Assert.Equal("12345678", CStr(again.AppNo))
                Assert.Equal("400002003", CStr(again.MicrCode))
                Assert.Equal("400001", CStr(again.PinCode))
                Assert.Equal("50000", CStr(again.TotalFPD))
                Assert.Equal("Aadhaar Card", CType(Ctl(again, "cmbLAAddressProof"), ComboBox).Text)
            Finally
                ' The reloaded session is disposed first, and only if SaveAndReload got as far as
                ' creating it; the original session follows.
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HospitalCareII_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As HospitalCareII = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                Dim again = SaveAndReload(p, 30, s2)
                Assert.Equal("400002003", CStr(again.MicrCode))
                Assert.Equal("400001", CStr(again.PinCode))
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    ' A spouse older than the proposer is saved in the spouse columns and comes back as the spouse;
    ' a saved row whose proof flags are empty (NULL) still loads, with the flags cleared.
    <Fact>
    Public Sub HospitalCareII_OlderSpouseSavedAsSpouse()
        OnOwnThread(Sub()
            Dim p As HospitalCareII = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                ' The same birth-date rule as in Host: 40 years and 10 days back, so the spouse
                ' counts as 40 at last and at nearest birthday.
                Dim born = Date.Today.AddYears(-40).AddDays(-10)
                Using New MessageCatcher
                    p.MaritalStatus = "Married"
                    CType(Ctl(p, "chkSpouse"), CheckBox).Checked = True
                    Ctl(p, "txtSpouse").Text = "Mary"
                    CType(Ctl(p, "cmbSpouseYear"), ComboBox).Text = born.Year.ToString()
                    CType(Ctl(p, "cmbSpouseMonth"), ComboBox).Text = born.Month.ToString()
                    CType(Ctl(p, "cmbSpouseDay"), ComboBox).Text = born.Day.ToString()
                    Application.DoEvents()
                End Using
                ' The spouse is 40 against the proposer's 30, the older-spouse case this test is
                ' about.
                Assert.Equal("40", Ctl(p, "txtSpouseCurrentAge").Text)
                Dim again = SaveAndReload(p, 30, s2)
                ' Trim removes padding the stored name may carry; the age column is compared as a
                ' number.
                Assert.Equal("Mary", CStr(DbScalar("select MA_SPOUSENAME from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")).Trim())
                Assert.Equal(40, CInt(DbScalar("select MA_SPOUSEAGE from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")))
                Assert.Equal("Mary", Ctl(again, "txtSpouse").Text.Trim())
                ' Sets the three columns to NULL straight in the table through DBSQL, so the saved
                ' row has empty flags before it is loaded again.
                Call New LAProducts.DBSQL().ExecuteNonSql({"Update PQS_LA_PRODUCT_DETAILS set EBI_PROOF = Null, HT_WT = Null, NOM_AP = Null where APPLICATION_FORM_NO='12345678'"})
                ' Set to True first, so a False after loading shows the load wrote the flag from
                ' the NULL column instead of leaving it as it was.
                again.IsSignedBI = True
                Using New MessageCatcher
                    ' The application number is read again from the table, because SaveAndReload
                    ' does not return it.
                    again.LoadDataonProduct(CStr(DbScalar("select APPLICATION_NUMBER from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")))
                End Using
                Assert.False(CBool(again.IsSignedBI))
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentSolutionConservative_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GrandParentSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                ' Read before saving, so the stored MODALPREMIUM is compared, as a number, with
                ' what the screen showed.
                Dim modal = CDbl(Ctl(p, "txtModalPremium").Text)
                Dim again = SaveAndReload(p, 40, s2)
                Assert.Equal(modal, CDbl(DbScalar("select MODALPREMIUM from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")))
                Assert.Equal("400002003", CStr(again.MicrCode))
                Assert.Equal("50000", CStr(again.TotalFPD))
                Assert.Equal("Aadhaar Card", CType(Ctl(again, "cmbLAIdentityProof"), ComboBox).Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GIncomePlan_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GIncomePlan = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                ' Both boxes are read before the save, so the reloaded screen is compared with
                ' what the user saw.
                Dim payout = Ctl(p, "txtPayout").Text
                Dim income = Ctl(p, "txtRegularIncome").Text
                Dim again = SaveAndReload(p, 30, s2)
                Assert.Equal("400002003", CStr(again.MicrCode))
                Assert.Equal("400001", CStr(again.PinCode))
                ' The payout term and the regular income come back from the columns they were saved in.
                Assert.Equal(payout, Ctl(again, "txtPayout").Text)
                Assert.Equal(income, Ctl(again, "txtRegularIncome").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HomeProtect_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As HomeProtect = Nothing
            Dim f = Host(p, 30)
            Dim opened As frmProduct = Nothing
            Try
                ' The term of the 20-year loan (LT) for a loan of 200000 with cover 150000.
                Enter(p, "txtLoanTenure", "20")
                Enter(p, "cmbPODTermofIllustration", "LT")
                Enter(p, "txtOutstandLoanAmt", "200000")
                Enter(p, "txtPODSumAssured", "150000")
                Leave(p, "txtPODSumAssured")
                ' Print and retrieve replace SaveAndReload for this screen; the retrieved form is
                ' disposed in Finally.
                Dim again = PrintAndRetrieve(f, opened, p)
                Assert.Equal("LT", CType(Ctl(again, "cmbPODTermofIllustration"), ComboBox).Text)
                Assert.Equal("20", Ctl(again, "txtLoanTenure").Text)
                ' No column keeps the loan amount; it comes back as the saved cover.
                Assert.Equal("150000", Ctl(again, "txtOutstandLoanAmt").Text)
            Finally
                If opened IsNot Nothing Then opened.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GSIP_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GSIP = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                Dim again = SaveAndReload(p, 30, s2)
                ' Rider 1 covers the 15-year term, so up to age 45.
                Assert.Equal("15", Ctl(again, "txtFRDRiderCoverageTerm1").Text)
                Assert.Equal("45", Ctl(again, "txtFRDRiderCoverageAge1").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GSIPLakhpati_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GSIPLakhpati = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                Dim term = Ctl(p, "txtPODTerm").Text
                Dim again = SaveAndReload(p, 30, s2)
                Assert.Equal(term, Ctl(again, "txtFRDRiderCoverageTerm1").Text)
                ' The expected till-age is the entry age of 30 plus the term read from the screen;
                ' a term of 10 would expect "40".
                Assert.Equal(CStr(30 + CInt(term)), Ctl(again, "txtFRDRiderCoverageAge1").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub
    <Fact>
    Public Sub FamilyIncomeSolution2Aggressive_EbiWritesPdf()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Aggressive = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                Dim pdf = EbiPdf(p)
                Assert.NotNull(pdf)
                ' Like the other Aggressive screens, this one needs the growth allocation of 100
                ' before it validates and writes a PDF of real size.
                Assert.True(pdf.Length > 1000)
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolution2Conservative_RefusesAgeBelowMinimum()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Conservative = Nothing
            Dim f = Host(p, 24)
            Try
                ' At 24 the proposer is one year under the minimum of 25.
                Assert.Contains("Family Income Solution II – Conservative|Minimum Age is 25", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionConservative_RefusesPremiumBelowMinimum()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Try
                ' A yearly premium of 100000 against the minimum of 150000.
                Enter(p, "txtModalPremium", "100000")
                ' The caption uses a hyphen here, while the Family Income Solution II captions use
                ' an en dash.
                Assert.Contains("Family Income Solution - Conservative|Minimum Annual Premium Should be Rs.150000", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionModerate_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionModerate = Nothing
            Dim f = Host(p, 55)
            Try
                ' At 55 the proposer is one year over the maximum of 54.
                Assert.Contains("Family Income Solution – Moderate|Maximum Age is 54", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionAggressive_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionAggressive = Nothing
            Dim f = Host(p, 55)
            Try
                ' At 55 the proposer is one year over the maximum of 54.
                Assert.Contains("Grand Parent Gifting Solution – Aggressive|Maximum Age is 54", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionModerate_RefusesAmountNotInThousands()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                ' 500300 is above the minimum but not a whole number of thousands.
                Enter(p, "txtModalPremium", "500300")
                ' Worked example: 500300 leaves a remainder of 300 when divided by 1000, so it
                ' fails the multiples rule, while the allocation entered first keeps other
                ' messages aside.
                Assert.Contains("Grand Parent Gifting Solution – Moderate|Modal Investment Amount should be in multiples of 1000", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionConservative_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionConservative = Nothing
            Dim f = Host(p, 55)
            Try
                Assert.Contains("Grand Parent Gifting Solution – Conservative|Maximum Age is 54", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    ' A back date may go back to 1 April that starts the current financial year, not before it.
    <Fact>
    Public Sub GrandParentGiftingSolutionConservative_BackDateKeepsToFinancialYear()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Try
                ' The message is matched by its ending, so whatever caption comes before the bar
                ' is accepted.
                Const msg As String = "|The BackDated Policy should not beyond Financial Year"
                ' The financial year in force began on 1 April of the year three months back.
                Enter(p, "cmbPODPCYear", Date.Today.AddMonths(-3).Year.ToString())
                ' Three months back lands in the same calendar year for April to December and in
                ' the year before for January to March. That is always the year whose April opened
                ' the financial year now running, and day 31 of month 3 in it is the day before
                ' that start.
                Enter(p, "cmbPODPCMonth", "3")
                Enter(p, "cmbPODPCDay", "31")
                Using mc As New MessageCatcher
                    ' Back-dation is switched on after the date is in place, so its own change
                    ' handler already shows the message; Refused then shows that validation
                    ' refuses it too.
                    CType(Ctl(p, "cmbBackDation"), ComboBox).Text = "Yes"
                    Application.DoEvents()
                    Assert.Contains(mc.Seen, Function(m) m.EndsWith(msg))
                End Using
                Assert.Contains(Refused(p), Function(m) m.EndsWith(msg))
                ' The day goes to 1 before the month becomes 4, so the date never reads as the
                ' nonexistent day 31 of month 4.
                Enter(p, "cmbPODPCDay", "1")
                Using mc As New MessageCatcher
                    CType(Ctl(p, "cmbPODPCMonth"), ComboBox).Text = "4"
                    Application.DoEvents()
                    ' With the date on the first day of the financial year, validation passes and
                    ' no back-date message appears.
                    Assert.True(p.ValidateInputData())
                    Assert.DoesNotContain(mc.Seen, Function(m) m.EndsWith(msg))
                End Using
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GSIP_RefusesTermAboveMaximum()
        OnOwnThread(Sub()
            Dim p As GSIP = Nothing
            Dim f = Host(p, 30)
            Try
                ' SnPR_MaxTerm allows 30 years.
                Enter(p, "txtPODTerm", "40")
                ' 40 is ten years over the 30 allowed.
                Assert.Contains("Guaranteed Savings Insurance Plan|Your Term should be at most 30", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GSIPLakhpati_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As GSIPLakhpati = Nothing
            Dim f = Host(p, 61)
            Try
                ' At 61 the proposer is one year over the 60 in the message.
                Assert.Contains("Lakhpati Solution|Invalid Age, Max. Allowed 60", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HealthProtector_RefusesAgeAboveMaximum()
        OnOwnThread(Sub()
            Dim p As HealthProtector = Nothing
            Dim f = Host(p, 61)
            Try
                ' At 61 the proposer is one year over the 60 in the message.
                Assert.Contains("Health Protector|Applicant age cannot be more than 60", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HSFutureSecure_RefusesPremiumBelowMinimum()
        OnOwnThread(Sub()
            Dim p As HSFutureSecure = Nothing
            Dim f = Host(p, 30)
            Try
                ' Under 40 with no dependant covered, the yearly premium is at least 12000.
                Enter(p, "txtmodalpremium", "1000")
                ' 1000 is far under the 12000 floor that applies at age 30 with no dependant.
                Assert.Contains("Health Saver Future Secure|Your Modal Premium cannot be less than Rs. 12000", Refused(p))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolution2Aggressive_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Aggressive = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "txtFRDGrowth", "100")
                Dim again = SaveAndReload(p, 40, s2)
                ' These screens reload the login section only.
                LoginSectionBack(again)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolution2Conservative_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Conservative = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "cmbPaymentMode", "Half-Yearly")
                ' The mode is changed before saving, so the reload can be checked against a mode
                ' other than the list's first entry.
                Dim again = SaveAndReload(p, 40, s2)
                ' These screens reload the login section only.
                LoginSectionBack(again)
                ' The saved payment mode comes back, not the list's first entry.
                Assert.Equal("Half-Yearly", Ctl(again, "cmbPaymentMode").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolution2Conservative_SaveLeavesOtherApplicationsAlone()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Conservative = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            ' The other application's row goes in after Host and is deleted in Finally whatever
            ' happens. Its RuleName and Decision must still read as inserted after this save.
            DbScalar("insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO, FIRST_NAME, RuleName, Decision) values ('87654321', 'Other', 'OtherRule', 'REFERRED')")
            Try
                SaveAndReload(p, 40, s2)
                ' The rule decision of this save goes to its own customer row only.
                Assert.Equal("OtherRule", CStr(DbScalar("select RuleName from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")))
                Assert.Equal("REFERRED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")))
            Finally
                ' The other row is deleted before the sessions are disposed, so the next test
                ' finds only its own rows under that form number.
                DbScalar("delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionConservative_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Dim again = SaveAndReload(p, 40, s2)
                ' These screens reload the login section only.
                LoginSectionBack(again)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionModerate_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Dim again = SaveAndReload(p, 40, s2)
                ' These screens reload the login section only.
                LoginSectionBack(again)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionModerate_SaveKeepsModeAndOtherApplications()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            DbScalar("insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO, Decision) values ('87654321', 'REFERRED')")
            Try
                Enter(p, "cmbPaymentMode", "Half-Yearly")
                Dim again = SaveAndReload(p, 40, s2)
                Assert.Equal("Half-Yearly", Ctl(again, "cmbPaymentMode").Text)
                ' The half-yearly mode comes back on the reloaded screen, and the other
                ' application's Decision keeps the value inserted above.
                Assert.Equal("REFERRED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")))
            Finally
                DbScalar("delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionAggressive_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionAggressive = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "txtFRDGrowth", "100")
                Enter(p, "cmbPaymentMode", "Half-Yearly")
                Dim again = SaveAndReload(p, 40, s2)
                ' These screens reload the login section only.
                LoginSectionBack(again)
                ' The mode entered before saving is checked on the reloaded screen, alongside the
                ' login section.
                Assert.Equal("Half-Yearly", Ctl(again, "cmbPaymentMode").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionModerate_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "txtFRDGrowth", "100")
                Dim again = SaveAndReload(p, 40, s2)
                ' These screens reload the login section only.
                LoginSectionBack(again)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionConservative_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Dim s2 As Session = Nothing
            Try
                Dim again = SaveAndReload(p, 40, s2)
                ' These screens reload the login section only.
                LoginSectionBack(again)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverIncome_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As ForeverIncome = Nothing
            Dim f = Host(p, 35)
            Dim s2 As Session = Nothing
            Try
                Dim sa = Ctl(p, "txtPODSumAssured").Text
                ' Both values are read before saving; the till-age is compared as the box's text
                ' on the fresh screen.
                Dim tillAge = Ctl(p, "txtFRDRiderCoverageAge1").Text
                Dim again = SaveAndReload(p, 35, s2)
                Assert.Equal(sa, Ctl(again, "txtPODSumAssured").Text)
                ' The cover's till-age comes back from T_COVERAGETILLAGE.
                Assert.Equal(tillAge, Ctl(again, "txtFRDRiderCoverageAge1").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverIncome_SaveLeavesOtherApplicationsDecisionAlone()
        OnOwnThread(Sub()
            Dim p As ForeverIncome = Nothing
            Dim f = Host(p, 35)
            Dim s2 As Session = Nothing
            DbScalar("insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO, Decision) values ('87654321', 'REFERRED')")
            Try
                SaveAndReload(p, 35, s2)
                ' Only the other application's Decision is checked; this save must not overwrite
                ' it.
                Assert.Equal("REFERRED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")))
            Finally
                DbScalar("delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverLife_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As ForeverLife = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "cmbPODTermofIllustration", "20")
                Enter(p, "cmbPODPaymentMode", "Half-Yearly")
                Dim again = SaveAndReload(p, 30, s2)
                ' Term 20 and Half-Yearly were entered before saving, so both differ from the
                ' defaults the fresh screen starts with.
                Assert.Equal("20", Ctl(again, "cmbPODTermofIllustration").Text)
                Assert.Equal("Half-Yearly", Ctl(again, "cmbPODPaymentMode").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub ForeverLife_SaveLeavesOtherApplicationsDecisionAlone()
        OnOwnThread(Sub()
            Dim p As ForeverLife = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            DbScalar("insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO, Decision) values ('87654321', 'REFERRED')")
            Try
                SaveAndReload(p, 30, s2)
                Assert.Equal("REFERRED", CStr(DbScalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")))
            Finally
                DbScalar("delete from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='87654321'")
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub FutureSecure_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As FutureSecure = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "cmbPODTermofIllustration", "20")
                Enter(p, "cmbPODPaymentMode", "Half-Yearly")
                Dim again = SaveAndReload(p, 30, s2)
                ' Term 20 and Half-Yearly were entered before saving, so both differ from the
                ' defaults the fresh screen starts with.
                Assert.Equal("20", Ctl(again, "cmbPODTermofIllustration").Text)
                Assert.Equal("Half-Yearly", Ctl(again, "cmbPODPaymentMode").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GuaranteedWealthProtector_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As GuaranteedWealthProtector = Nothing
            Dim f = Host(p, 30)
            Dim opened As frmProduct = Nothing
            Try
                ' One Pay: the payment term is "Single Premium". The row is saved and reopens (its
                ' load reads the payment mode and the login section).
                Enter(p, "cmbPremPayOption", "One Pay")
                Dim again = PrintAndRetrieve(f, opened, p)
                ' The One Pay choice is stored as the text "Single Premium".
                Assert.Equal("Single Premium", CStr(DbScalar("select Premium_Option from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='12345678'")))
                ' The reopened screen shows Yearly for the payment mode.
                Assert.Equal("Yearly", Ctl(again, "cmbPODPaymentMode").Text)
                Assert.Equal("400002003", CStr(again.MicrCode))
            Finally
                If opened IsNot Nothing Then opened.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HealthProtector_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As HealthProtector = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                ' Both are read before the save, and the reloaded boxes must show the same text.
                Dim premium = Ctl(p, "txtAnnualPremium").Text
                Dim benefit = Ctl(p, "txtHolderIBR").Text
                Dim again = SaveAndReload(p, 30, s2)
                ' The premium and the illness benefit come back from the columns the save writes.
                Assert.Equal(premium, Ctl(again, "txtAnnualPremium").Text)
                Assert.Equal(benefit, Ctl(again, "txtHolderIBR").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HealthSaver_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As HealthSaver = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "cmbPODAnnualLimit", "300000")
                Enter(p, "cmbPODPaymentMode", "Half-Yearly")
                ' Read after both inputs, so the premium reflects the 300000 limit and the
                ' half-yearly mode.
                Dim modal = Ctl(p, "txtPODModalPremium").Text
                Dim again = SaveAndReload(p, 30, s2)
                Assert.Equal("300000", Ctl(again, "cmbPODAnnualLimit").Text)
                Assert.Equal("Half-Yearly", Ctl(again, "cmbPODPaymentMode").Text)
                Assert.Equal(modal, Ctl(again, "txtPODModalPremium").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub HSFutureSecure_SavedApplicationLoadsBack()
        OnOwnThread(Sub()
            Dim p As HSFutureSecure = Nothing
            Dim f = Host(p, 30)
            Dim s2 As Session = Nothing
            Try
                Enter(p, "cmbVestingAge", "50")
                Enter(p, "cmbOption", "No")
                CType(Ctl(p, "chkSpouse"), CheckBox).Checked = True
                ' A spouse name containing an apostrophe is entered, so the quote character has to
                ' survive the save and the load unchanged.
                Enter(p, "txtSpouse", "D'Souza")
                ' Read after the vesting age, option and spouse are set, so the premium includes
                ' all three.
                Dim modal = Ctl(p, "txtmodalpremium").Text
                Dim again = SaveAndReload(p, 30, s2)
                Assert.Equal("D'Souza", Ctl(again, "txtSpouse").Text)
                Assert.Equal("50", Ctl(again, "cmbVestingAge").Text)
                Assert.Equal("No", Ctl(again, "cmbOption").Text)
                Assert.Equal(modal, Ctl(again, "txtmodalpremium").Text)
            Finally
                If s2 IsNot Nothing Then s2.Dispose()
                f.Dispose()
            End Try
        End Sub)
    End Sub
    <Fact>
    Public Sub FamilyIncomeSolution2Conservative_InstaQuoteSavesTheProduct()
        OnOwnThread(Sub()
            Dim p As FamilyIncomeSolution2Conservative = Nothing
            Dim f = Host(p, 40)
            Try
                ' Nothing is entered before the quote; the stored premium is compared with the
                ' screen's default box as numbers.
                InstaQuote(p)
                ' The quote row takes the premium with the tax columns its values end with.
                Assert.Equal(CDbl(Ctl(p, "txtModalPremium").Text), CDbl(DbScalar("select MODALPREMIUM from QPE_LA_PRODUCT_DETAILS where PROD_SEQUENCE=1")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionAggressive_InstaQuoteSavesTheProduct()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionAggressive = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                InstaQuote(p)
                ' The quote row takes the premium and the cash benefit mode (WITHDB).
                Assert.Equal(CDbl(Ctl(p, "txtModalPremium").Text), CDbl(DbScalar("select MODALPREMIUM from QPE_LA_PRODUCT_DETAILS where PROD_SEQUENCE=1")))
                ' WITHDB holds the list's text exactly as shown, so the comparison is between
                ' strings.
                Assert.Equal(CType(Ctl(p, "cmbCashBenefitMode"), ComboBox).Text, CStr(DbScalar("select WITHDB from QPE_LA_PRODUCT_DETAILS")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionModerate_InstaQuoteSavesTheProduct()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                InstaQuote(p)
                ' The quote row takes the premium and the cash benefit mode (WITHDB).
                Assert.Equal(CDbl(Ctl(p, "txtModalPremium").Text), CDbl(DbScalar("select MODALPREMIUM from QPE_LA_PRODUCT_DETAILS where PROD_SEQUENCE=1")))
                ' The same premium and WITHDB checks as the Aggressive screen, after the same
                ' allocation of 100.
                Assert.Equal(CType(Ctl(p, "cmbCashBenefitMode"), ComboBox).Text, CStr(DbScalar("select WITHDB from QPE_LA_PRODUCT_DETAILS")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionModerate_InstaQuoteSavesItsOwnProductName()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionModerate = Nothing
            Dim f = Host(p, 40)
            Try
                Enter(p, "txtFRDGrowth", "100")
                ' The allocation of 100 is entered before the quote, as for the other Moderate
                ' tests.
                InstaQuote(p)
                ' The quote row names this product, not Systematic Retirement Solution.
                Assert.StartsWith("Grand Parent Gifting Solution", CStr(DbScalar("select PROD_NAME from QPE_LA_PRODUCT_DETAILS")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionConservative_InstaQuoteSavesTheProduct()
        OnOwnThread(Sub()
            Dim p As GrandParentGiftingSolutionConservative = Nothing
            Dim f = Host(p, 40)
            Try
                ' No allocation is entered; this Conservative screen quotes from its defaults at
                ' age 40.
                InstaQuote(p)
                ' The quote row takes the premium with the tax columns its values end with.
                Assert.Equal(CDbl(Ctl(p, "txtModalPremium").Text), CDbl(DbScalar("select MODALPREMIUM from QPE_LA_PRODUCT_DETAILS where PROD_SEQUENCE=1")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub GSIPLakhpati_InstaQuoteSavesTheApplicant()
        OnOwnThread(Sub()
            Dim p As GSIPLakhpati = Nothing
            Dim f = Host(p, 30)
            Try
                ' InstaQuote has emptied both quote tables, so the one customer row read below is
                ' this quote's.
                InstaQuote(p)
                ' The quote keeps the proposer; this screen writes no quote product row.
                Assert.Equal("Test", CStr(DbScalar("select FIRST_NAME from QPE_LA_CUSTOMER_DETAILS")))
            Finally
                f.Dispose()
            End Try
        End Sub)
    End Sub
End Class
