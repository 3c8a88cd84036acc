Imports LAProducts

' Product screens of group 2 (F to H). Each product control is put on a form and shown, then given
' the proposer's details as frmProduct passes them on; message boxes are caught and closed so a
' refused input can be checked by its text. The values come from the shipped binary.dat and
' TALMERO.MDB (data/binary/<Class>.txt, data/sql/<Class>.sql).
Public Class ProductsGroup2Tests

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

    ' Shows the product on a form (its Load runs), then sets the proposer as frmProduct does.
    Private Shared Function Host(p As Product, age As Integer) As Form
        Dim f As New Form
        CallByName(p, "objFrmProduct", CallType.Let, New HostStub)
        Using New MessageCatcher
            f.Controls.Add(p)
            f.Show()
            Application.DoEvents()
            ' frmProduct turns LoadEXE on for every product once its screens are loaded.
            p.LoadEXE = True
            p.FirstName = "Test"
            p.LastName = "Person"
            p.Gender = "Male"
            p.MaritalStatus = "Single"
            p.AgeProof = "Aadhaar Authentication"
            p.DateOfBirth = Date.Today.AddYears(-age).AddDays(-10)
            p.Age = age
            Application.DoEvents()
        End Using
        Return f
    End Function

    Private Shared Function Ctl(p As Control, name As String) As Control
        Return p.Controls.Find(name, True)(0)
    End Function

    ' Reads one value from TALMERO.MDB through the library's own database class.
    Private Shared Function DbScalar(sql As String) As Object
        Return New DBSQL().ExecuteSQLQuery(sql, DBSQL.ReturnType.Scaler)
    End Function

    ' Sets a control's text as a user would, closing any message its change handlers show.
    Private Shared Sub Enter(p As Control, name As String, text As String)
        Using New MessageCatcher
            Ctl(p, name).Text = text
            Application.DoEvents()
        End Using
    End Sub

    ' Runs ValidateInputData and returns the messages it showed.
    Private Shared Function Refused(p As Product) As List(Of String)
        Using mc As New MessageCatcher
            Assert.False(p.ValidateInputData())
            Return mc.Seen
        End Using
    End Function

    ' Validates (no message) and writes the illustration.
    Private Shared Sub ValidAndEbi(p As Product)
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
        Dim since As Date = Date.Now.AddSeconds(-1)
        Using mc As New MessageCatcher
            Assert.True(p.ValidateInputData())
            Assert.Empty(mc.Seen)
            p.EBI_Generate()
            Application.DoEvents()
        End Using
        Dim folder As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory & "PDFs")
        Return folder.GetFiles(p.Name & "_EBI_*.pdf").Where(Function(x) x.LastWriteTime >= since).OrderBy(Function(x) x.LastWriteTime).LastOrDefault()
    End Function

    <Fact>
    Public Sub HospitalCareII_EbiWritesTheIllustrationRow()
        Dim p As New HospitalCareII
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            ' Plan A, male, yearly: the age-30 rate of HCII_PremiumRates (2938), 12% service tax
            ' (353) and 3% cess on it (11) make the first premium 3302.
            Assert.Equal("2938", CStr(DbScalar("select c8 from HCII")))
            Assert.Equal("3302", CStr(DbScalar("select c11 from HCII")))
            Assert.Equal("Test Person", CStr(DbScalar("select c1 from HCII")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub HospitalCareII_RefusesAgeAboveMaximum()
        Dim p As New HospitalCareII
        Dim f = Host(p, 56)
        Try
            Assert.Contains("Hospital Care II|Max Applicant age should be 55 years", Refused(p))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GSIP_EbiWritesOneRowPerPolicyYear()
        Dim p As New GSIP
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            ' 7-pay, 15-year term: the sum assured is 7 yearly premiums of 18000.
            Assert.Equal(15, CInt(DbScalar("select count(*) from GSIP")))
            Assert.Equal("126000", CStr(DbScalar("select SumAssured from GSIP where Year='1'")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FutureSecure_EbiWritesOneRowPerPolicyYear()
        Dim p As New FutureSecure
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            Assert.Equal(10, CInt(DbScalar("select count(*) from FS")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FutureSecure_RefusesAgeBelowMinimum()
        Dim p As New FutureSecure
        Dim f = Host(p, 17)
        Try
            Assert.Contains("Future Secure|Min age at entry should be 18 years", Refused(p))
        Finally
            f.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub GIncomePlan_EbiWritesOneRowPerPolicyYear()
        Dim p As New GIncomePlan
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            ' Cover A, 7-pay, sum assured 100000: the age-30 rate of GIP_PremiumRate is 128 per
            ' 1000, so the yearly premium is 12800 and 8.5% of the cover is paid as income.
            Assert.Equal("12800", Ctl(p, "txtModalPrem").Text)
            Assert.Equal("8500", Ctl(p, "txtRegularIncome").Text)
            Assert.Equal(22, CInt(DbScalar("select count(*) from GIP")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GIncomePlan_LargerCoverLowersTheRate()
        Dim p As New GIncomePlan
        Dim f = Host(p, 30)
        Try
            ' From 300000 the rate drops by 5.9 per 1000: (128 - 5.9) x 300 = 36630.
            Enter(p, "txtSA", "300000")
            Assert.Equal("36630", Ctl(p, "txtModalPrem").Text)
            ' Half-yearly: 2.6% loading, paid in two instalments.
            CType(Ctl(p, "cmbPODPaymentMode"), ComboBox).Text = "Half-Yearly"
            Enter(p, "txtSA", "100000")
            Assert.Equal("6566", Ctl(p, "txtModalPrem").Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GIncomePlan_RefusesCoverBAboveFiftyLakh()
        Dim p As New GIncomePlan
        Dim f = Host(p, 30)
        Try
            CType(Ctl(p, "cmbLifeCover"), ComboBox).SelectedIndex = 1
            Enter(p, "txtSA", "6000000")
            Assert.Contains("Guaranteed Income Plan|Maximum Sum Assured for Life Cover B is Rs. 50,00,000 ", Refused(p))
        Finally
            f.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub HomeProtect_EbiWritesOneRowPerPolicyYear()
        Dim p As New HomeProtect
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            ' Level cover for the 5-year loan: HP_LSA_LT_I_M gives 1.017 per 1000 at age 30, term
            ' 5, so 100000 costs 102 a year; with 12% service tax the first premium is 114.
            Assert.Equal(5, CInt(DbScalar("select count(*) from HP")))
            Assert.Equal("102", CStr(DbScalar("select c8 from HP where c1='1'")))
            Assert.Equal(114.0, CDbl(DbScalar("select FirstPremium from Combo where ProductName='HomeProtect (T33)'")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub HomeProtect_RefusesCoverAboveTheLoan()
        Dim p As New HomeProtect
        Dim f = Host(p, 30)
        Try
            Enter(p, "txtPODSumAssured", "150000")
            Assert.Contains("HomeProtect (T33)|Sum Assured cannot be greater than Outstanding Loan Amount", Refused(p))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub HealthSaver_EbiWritesOneRowPerYearToAgeHundred()
        Dim p As New HealthSaver
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            Assert.Equal(70, CInt(DbScalar("select count(*) from HS")))
            Assert.Equal("10000", CStr(DbScalar("select c3 from HS where c1='1'")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub HealthSaver_RefusesZeroPremium()
        Dim p As New HealthSaver
        Dim f = Host(p, 30)
        Try
            Enter(p, "txtPODModalPremium", "0")
            Assert.Contains("Health Saver|Please Enter Modal Premium", Refused(p))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub HSFutureSecure_EbiWritesOneRowPerYearToAgeHundred()
        Dim p As New HSFutureSecure
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            Assert.Equal(70, CInt(DbScalar("select count(*) from HSFS")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GuaranteedWealthProtector_EbiWritesBothScenarios()
        Dim p As New GuaranteedWealthProtector
        Dim f = Host(p, 30)
        Try
            ValidAndEbi(p)
            ' Ten policy years for each of the two growth scenarios.
            Assert.Equal(20, CInt(DbScalar("select count(*) from WBII")))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GuaranteedWealthProtector_RefusesPremiumBelowMinimum()
        Dim p As New GuaranteedWealthProtector
        Dim f = Host(p, 30)
        Try
            Enter(p, "txtModalPremium", "40000")
            Assert.Contains("Guaranteed Wealth Protector|Minimum Modal Premium is 48000", Refused(p))
        Finally
            f.Dispose()
        End Try
    End Sub
    <Fact>
    Public Sub FamilyIncomeSolutionAggressive_RefusesAgeBelowMinimum()
        Dim p As New FamilyIncomeSolutionAggressive
        Dim f = Host(p, 30)
        Try
            Assert.Contains("Family Income Solution – Aggressive|Minimum Age is 35", Refused(p))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionAggressive_EbiWritesPdf()
        Dim p As New FamilyIncomeSolutionAggressive
        Dim f = Host(p, 40)
        Try
            Enter(p, "txtFRDGrowth", "100")
            Dim pdf = EbiPdf(p)
            Assert.NotNull(pdf)
            Assert.True(pdf.Length > 1000)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolutionModerate_EbiWritesPdf()
        Dim p As New FamilyIncomeSolutionModerate
        Dim f = Host(p, 40)
        Try
            Dim pdf = EbiPdf(p)
            Assert.NotNull(pdf)
            Assert.True(pdf.Length > 1000)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub FamilyIncomeSolution2Aggressive_RefusesMissingFundAllocation()
        Dim p As New FamilyIncomeSolution2Aggressive
        Dim f = Host(p, 40)
        Try
            Assert.Contains("Family Income Solution II – Aggressive|Please enter Fund Allocation", Refused(p))
            Enter(p, "txtFRDGrowth", "100")
            Dim pdf = EbiPdf(p)
            Assert.NotNull(pdf)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionAggressive_EbiWritesPdf()
        Dim p As New GrandParentGiftingSolutionAggressive
        Dim f = Host(p, 40)
        Try
            Enter(p, "txtFRDGrowth", "100")
            Dim pdf = EbiPdf(p)
            Assert.NotNull(pdf)
            Assert.True(pdf.Length > 1000)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GrandParentGiftingSolutionModerate_EbiWritesPdf()
        Dim p As New GrandParentGiftingSolutionModerate
        Dim f = Host(p, 40)
        Try
            Enter(p, "txtFRDGrowth", "100")
            Dim pdf = EbiPdf(p)
            Assert.NotNull(pdf)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
