Imports LAProducts
Imports LoginAssistant

' The rules-engine step of the insta-quote: the product's request (its WriteApplicantData and
' WriteProductData into the Sample.xml template) goes to Run.bat in C:\Blaze\OfflineDeployment as
' the program starts it, and the product then saves its rows from the engine's answer. The engine
' here is the stand-in in stubs/RulesEngine (no rules, every product ACCEPTED).
<Collection("Program")>
Public Class EngineTests

    ''' <summary>
    ''' Collects the text of each message box that opens on this thread and closes it, so a test can
    ''' run code that shows boxes and then check what they said; Texts stays empty when no box was
    ''' shown.
    ''' </summary>
    Private Class MessageBoxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks on the thread that pumps messages, and a modal message box
        ''' runs its own message loop, so the tick still fires while the code that showed the box is
        ''' waiting for it.
        ''' </summary>
        Private ReadOnly tmr As New Timer With {.Interval = 50}

        Public Sub New()
            AddHandler tmr.Tick, AddressOf CloseBoxes
            tmr.Start()
        End Sub

        Private Sub CloseBoxes(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms
                If f.GetType().Name = "MessageBoxForm" Then
                    ' The text is read through reflection from the non-public instance field
                    ' msgbox_text of the box's own form type.
                    Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Texts.Add(CStr(fi.GetValue(f)))
                    f.Close()
                    ' One box is handled per tick: closing a form changes Application.OpenForms
                    ' while this loop enumerates it, so any second box is taken 50 ms later.
                    Exit For
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    Private Shared Function Scalar(sql As String) As Object
        Return New LAProducts.DBSQL().ExecuteSQLQuery(sql, LAProducts.DBSQL.ReturnType.Scaler)
    End Function

    <Fact>
    Public Sub RulesEngine_AnswersTheRequestAndTheProductSavesItsRows()
        Const appNo As String = "55500031"
        ' File.Delete does nothing when the file is missing, so a first run starts like a repeated
        ' one, and no response from an earlier run is left in the folder.
        IO.File.Delete("C:\Blaze\Advisor61\SampleGenerateQPEResponse.xml")
        Using boxes As New MessageBoxes
            Dim main As New FrmMain()
            main.Show()
            Dim frm As New frmProduct()
            frm.Tag = "New"
            frm.ProdType = "products"
            ' The screen opens in frmProduct's order: Tag and ProdType before LoadProduct,
            ' objfMain before SetDefault, then Show; ProductsGroup1Tests' Session repeats the same
            ' steps.
            frm.LoadProduct("Whole Life", 1, True, "")
            frm.objfMain = main
            frm.SetDefault()
            frm.Show()
            Application.DoEvents()
            ' The date of birth is picked by list position (index 30 of the year list, first day,
            ' first month); whatever age that gives must pass ValidateInputData, and a failure
            ' reports the caught box texts.
            CType(frm.Controls.Find("cmbPDYear", True)(0), ComboBox).SelectedIndex = 30
            CType(frm.Controls.Find("cmbPDDay", True)(0), ComboBox).SelectedIndex = 0
            CType(frm.Controls.Find("cmbPDMonth", True)(0), ComboBox).SelectedIndex = 0
            Application.DoEvents()
            Dim p As Product = CType(frm.getObject("Whole Life", "", ""), Product)
            Try
                Assert.True(p.ValidateInputData(), String.Join(" / ", boxes.Texts))
                p.AppNo = appNo
                ' Request written, Run.bat run and waited on, STATUS.xml read: PASS shows no message.
                p.GenerateQPE()
                Assert.Empty(boxes.Texts)
                Dim request As New DataSet
                request.ReadXml("C:\Blaze\Advisor61\Sample.xml")
                Dim asked As DataRow = request.Tables("products").Rows(0)

                p.InsertApplicantData("PQS", 1)
                Assert.Empty(boxes.Texts)
                ' The product row's application number joins "CM", the form number, the product
                ' code named in the request and "01"; for a code X it reads CM55500031X01.
                Dim number As String = "CM" & appNo & CStr(asked("productCode")) & "01"
                Assert.Equal(number, CStr(Scalar("select APPLICATION_NUMBER from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "' and PROD_SEQUENCE=1")))
                Assert.Equal("ACCEPTED", CStr(Scalar("select Decision from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & appNo & "' and PROD_SEQUENCE=1")))
                Assert.Equal("ACCEPTED", CStr(Scalar("select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & appNo & "'")))
                ' The rule row is filed under that composed number rather than the form number,
                ' and its requirement must equal the first premium that the request sent.
                Assert.Equal(CStr(asked("productFPD")), CStr(Scalar("select Requirement from PQS_BRE_DETAILS where APPLICATION_NO='" & number & "' and Comment='Total First Premium'")))
            Finally
                ' ClearLADetails empties the shared life-assured section before the forms are
                ' disposed, so the next test does not start with this applicant.
                p.ClearLADetails()
                frm.Dispose()
                main.Dispose()
            End Try
        End Using
    End Sub

End Class
