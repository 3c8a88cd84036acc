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

    Private Shared Function Open(productName As String, age As Integer, Optional prodType As String = Nothing) As frmProduct
        Dim frm As New frmProduct()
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

    ' Validates (no message expected) and generates the illustration.
    Private Shared Sub ValidAndEbi(p As Product)
        Using boxes As New MessageBoxes
            Assert.True(p.ValidateInputData(), String.Join(" | ", boxes.Texts))
            Try
                p.EBI_Generate()
            Catch ex As ComponentModel.Win32Exception
                ' No PDF viewer on this machine.
            End Try
            Application.DoEvents()
            Assert.DoesNotContain(boxes.Texts, Function(t) t.Contains("SQLite") Or t.Contains("Exception"))
        End Using
    End Sub

    ' Products that write their illustration rows to a table of their own.
    <Theory>
    <InlineData("PinnacleII", 40, "PINAII", 20, "")>
    <InlineData("Pinnacle Super", 40, "PINSUP", 20, "txtFRDBalance")>
    <InlineData("Premier Wealth", 30, "PW", 40, "")>
    <InlineData("PureProtect", 40, "PP", 39, "")>
    <InlineData("Save N Protect Mass", 36, "SNPM", 10, "")>
    <InlineData("Savings Suraksha", 36, "SS", 10, "")>
    <InlineData("Shubh Retirement", 36, "SR", 20, "")>
    <InlineData("Shubh Retirement SP", 36, "SRSP", 20, "")>
    <InlineData("Shubh Retirement SP1", 36, "SRSP", 20, "")>
    Public Sub Product_ValidInputWritesIllustrationRows(name As String, age As Integer, table As String, rows As Integer, fundBox As String)
        Dim frm = Open(name, age)
        Try
            Dim p = Prod(frm, name)
            If fundBox <> "" Then Ctl(Of TextBox)(p, fundBox).Text = "100"
            ValidAndEbi(p)
            Assert.Equal(rows, CInt(Scalar("select count(*) from " & table)))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SaveNProtect_PremiumFromSumAssuredAndIllustration()
        Dim frm = Open("Save N Protect", 36)
        Try
            Dim p = Prod(frm, "Save N Protect")
            Ctl(Of TextBox)(p, "txtPODSumAssured").Text = "500000"
            ValidAndEbi(p)
            Assert.Equal(10, CInt(Scalar("select count(*) from SNP")))
        Finally
            frm.Dispose()
        End Try
    End Sub

    ' Combos and products that write a PDF.
    <Theory>
    <InlineData("Retirement Income Solution II", "")>
    <InlineData("Retirement Income Solution III", "")>
    <InlineData("Retirement Income Solution IV", "")>
    <InlineData("Retirement Benefit Solution", "txtFRDBalance")>
    <InlineData("Premium Guarantee Retirement Solution", "")>
    <InlineData("Shubh Vivah Solution", "txtChildName")>
    Public Sub Combo_ValidInputWritesPdf(name As String, box As String)
        Dim frm = Open(name, 36)
        Try
            Dim p = Prod(frm, name)
            If box = "txtFRDBalance" Then Ctl(Of TextBox)(p, box).Text = "100"
            If box = "txtChildName" Then Ctl(Of TextBox)(p, box).Text = "Asha"
            Dim before = Pdfs()
            ValidAndEbi(p)
            Assert.NotEmpty(Pdfs().Except(before).Union(Pdfs().Where(Function(f) f.EndsWith("Crorpati.pdf") And IO.File.GetLastWriteTime(f) > Date.Now.AddMinutes(-1))))
        Finally
            frm.Dispose()
        End Try
    End Sub

    ' Protect Plus lacks the btnGenerateQPE that frmProduct's load hides for products of the
    ' product list, so it is opened the way frmProduct opens the combos.
    <Fact>
    Public Sub ProtectPlus_ValidInputBuildsIllustration()
        Dim frm = Open("Protect Plus", 36, "combo")
        Try
            Dim p = Prod(frm, "Protect Plus")
            Using boxes As New MessageBoxes
                Assert.True(p.ValidateInputData(), String.Join(" | ", boxes.Texts))
                p.EBI_Generate()
                Application.DoEvents()
                Assert.DoesNotContain(boxes.Texts, Function(t) t.Contains("SQLite"))
            End Using
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ShubhLife_ValidInputWritesIllustration()
        Dim frm = Open("Shubh Life", 36)
        Try
            ValidAndEbi(Prod(frm, "Shubh Life"))
            Assert.True(CInt(Scalar("select count(*) from ELII")) > 0)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ' ---- validation branches: the product's own message refuses the input ----

    Private Shared Sub Refused(name As String, age As Integer, expected As String, Optional setUp As Action(Of Product) = Nothing)
        Dim frm = Open(name, age)
        Try
            Dim p = Prod(frm, name)
            If setUp IsNot Nothing Then setUp(p)
            Using boxes As New MessageBoxes
                Assert.False(p.ValidateInputData())
                Application.DoEvents()
                Assert.Contains(boxes.Texts, Function(t) t.Contains(expected))
            End Using
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ShubhRetirement_RefusesAgeBelow35()
        Refused("Shubh Retirement", 30, "Minimum Age is 35")
    End Sub

    <Fact>
    Public Sub PinnacleII_RefusesSumAssuredBelowTenTimesPremiumUnder45()
        Refused("PinnacleII", 40, "Your Sum Assured Amount cannot be less than Rs. 150000", Sub(p) Ctl(Of TextBox)(p, "txtPODSumAssured").Text = "100000")
    End Sub

    <Fact>
    Public Sub PinnacleSuper_RefusesMissingFundAllocation()
        Refused("Pinnacle Super", 40, "Please enter Fund Allocation")
    End Sub

    <Fact>
    Public Sub SaveNProtect_RefusesPremiumBelowMinimum()
        Refused("Save N Protect", 36, "Minimum Annual Premium Should be Rs.12000", Sub(p) Ctl(Of TextBox)(p, "txtPODSumAssured").Text = "100000")
    End Sub

    <Fact>
    Public Sub ShubhVivah_RefusesMissingChildName()
        Refused("Shubh Vivah Solution", 36, "Please Enter Child Name")
    End Sub

    ' ---- calculation rules ----

    ' Cost-of-marriage mode: the premium is the amount wanted at marriage divided by the
    ' Marriage_ratio for the term (20 years: column 3) and the parent's age band (36-40: band 4).
    <Fact>
    Public Sub ShubhVivah_CostOfMarriagePremiumIsAmountOverRatio()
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
            frm.Dispose()
        End Try
    End Sub

    ' ---- save and load through the PQS tables ----

    <Theory>
    <InlineData("Retirement Income Solution II")>
    <InlineData("Shubh Retirement")>
    <InlineData("Retirement Income Solution IV")>
    Public Sub InsertApplicantData_RoundTripsThroughPqsTables(name As String)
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
            frm.Dispose()
        End Try
    End Sub
End Class
