' Main form that starts the program, checks whether it may be used, and lets the user pick a
' product to quote or reload a saved application. The load handler checks the expiry date, the
' system date format and folder write access, then resets the Product table's load flags and fills
' two lists from it. The products are split by ShowOrder: below 3000 goes to the product list and
' 3000 or above to the combo list. Picking a list entry, or retrieving by application number,
' builds a frmProduct, passes this form as objfMain, shows it and hides this form. strDatabasepath
' is set during load and read again by the retrieve button, so load must run first.
Imports LAProducts
Imports System.Data.OleDb
Imports System.Management

Public Class FrmMain

    Private strDatabasepath As String
    ''' <summary>
    ''' Caption used for every message box this form shows.
    ''' </summary>
    Private strMsgBoxHeaderInfo As String = "OBTERO PRU : Login Assistant"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment. Run uses the form's default instance as the
    ''' main window.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(FrmMain)
    End Sub

    ''' <summary>
    ''' Returns the named property of the first instance of the given WMI class, leaving the loop on
    ''' that instance. If there are no instances the result stays "Nothing!", and on an exception
    ''' the exception message is returned instead of a value.
    ''' </summary>
    Public Function getWMIInfo(ByVal wmiObjectInfo As String, ByVal wmiRelativePath As String) As String
        Dim result As String
        Try
            result = "Nothing!"
            Dim mc As ManagementClass = New ManagementClass
            Dim mo As ManagementObject = New ManagementObject
            mc.Path.RelativePath = wmiRelativePath
            For Each mo In mc.GetInstances
                result = mo.Item(wmiObjectInfo)
                Return result
            Next
        Catch ex As Exception
            result = ex.Message
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Entry controls start disabled and are enabled only in the final Else. That Else is reached
    ''' only when the version has not expired, the short date pattern is exactly MM/dd/yyyy, and the
    ''' folder write test passes. Only the first failing check is reported. The database lists below
    ''' are still filled when a check fails, but the user cannot use them.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myConnection As OleDbConnection = New OleDbConnection
        Dim oComm As OleDbCommand = New OleDbCommand
        Dim cmdChk As OleDbCommand = New OleDbCommand
        Dim dataReader As OleDbDataReader
        Dim dm_dataReader As OleDbDataReader
        Dim ds As DataSet = New DataSet
        Dim EBIObj As New EBIParameters
        Dim dtf As System.Globalization.DateTimeFormatInfo
        Dim ErLt As New Logger
        dtf = System.Globalization.CultureInfo.CurrentUICulture.DateTimeFormat
        cmbProduct.Enabled = False
        cmbCombo.Enabled = False
        txtApplicationNumber.Enabled = False
        Me.Text = "Login Assistant (Version will expire on " & EBIObj.getValueForDate("ValidDate", 0).ToLongDateString() & " -- Release Date - " & EBIObj.getValueForDate("RelDate", 0).ToLongDateString() & " )"
        ' The comparison is on the date part only, so the last valid day still passes.
        If DateTime.Now.Date > EBIObj.getValueForDate("ValidDate", 0) Then
            lblExpiry.Text = "Current Version of Login Assistant has Expired.Please download a latest version."
        ElseIf Not (dtf.ShortDatePattern = "MM/dd/yyyy") Then
            lblMSG1.Text = "Your System Date Format is not in 'MM/dd/yyyy' " & _
                            "Format, Change Your System Date Format to " & _
                            "'MM/dd/yyyy' Format.To change the date format " & _
                            "please goto settings --> Control Panel --> Regional " & _
                            "Options ---> Click on Customize ---> Date ----> " & _
                            "Short Date Format"
        ElseIf Not (Logger.TestFolderWrites()) Then
            lblMSG1.Text = "You don't have WRITE Permission on " & _
                           "'C:\Blaze' or " & _
                           "'C:\Program Files\LoginAssistant'." & _
                           "Please contact your local IT for the permission"
        Else
            cmbProduct.Enabled = True
            cmbCombo.Enabled = True
            txtApplicationNumber.Enabled = True
            lblExpiry.Text = "Version will expire on " & EBIObj.getValueForDate("ValidDate", 0).ToLongDateString()
            lblMSG1.Text = ""
        End If
        ' The dates are read; the reader lets go of binary.dat.
        EBIObj.Class_Terminate_Renamed()
        ' The retrieve button stays off until the text-changed handler sees at least 8 characters.
        btnRetrieve.Enabled = False
        strDatabasepath = dbUtility.getDbPath

        Try
            myConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabasepath & ";Persist Security Info=False"
            myConnection.Open()
            Dim cmdRest As OleDbCommand = New OleDbCommand
            ' Every start clears the ProductAlreadyLoaded flags and all ProductSequence values, so
            ' no state from a previous session carries over.
            cmdRest.CommandText = "UPDATE Product SET ProductAlreadyLoaded = False WHERE ProductAlreadyLoaded = True"
            cmdRest.CommandType = CommandType.Text
            cmdRest.Connection = myConnection
            cmdRest.ExecuteNonQuery()
            cmdRest.CommandText = "UPDATE Product SET ProductSequence = 0"
            cmdRest.ExecuteNonQuery()
            cmdRest.Dispose()
            oComm.CommandText = "select * from Product Where Products=True and ShowOrder < 3000 order by ShowOrder"
            oComm.CommandType = CommandType.Text
            oComm.Connection = myConnection
            dm_dataReader = oComm.ExecuteReader()
            Do While (dm_dataReader.Read())
                ' Column 1 holds the product name. Rows starting with "*" are header rows and are
                ' shown unprefixed. Other rows get the 11-character prefix that the selection
                ' handler removes. "Health Assure" is shown with " Plus" appended, so selecting it
                ' passes "Health Assure Plus" onward.
                If dm_dataReader(1) = "Health Assure" Then
                    cmbProduct.Items.Add("OBTERO Pru Health Assure Plus")
                ElseIf dm_dataReader(1).ToString().StartsWith("*") Then
                    cmbProduct.Items.Add(dm_dataReader(1))
                Else
                    cmbProduct.Items.Add("OBTERO Pru " & dm_dataReader(1))
                End If
            Loop
            dm_dataReader.Close()
            oComm.Dispose()
            cmdChk.CommandText = "Select * from Product Where Products=True and  ShowOrder >=3000 order by ShowOrder,Type"
            cmdChk.CommandType = CommandType.Text
            cmdChk.Connection = myConnection
            dataReader = cmdChk.ExecuteReader
            cmbCombo.Items.Clear()
            Do While (dataReader.Read)
                ' Only this exact header text is shown unprefixed. Every other row gets the
                ' 18-character prefix removed by the combo selection handler.
                If dataReader(1) = "****Combo Product ****" Then
                    cmbCombo.Items.Add((dataReader(1)))
                Else
                    cmbCombo.Items.Add("OBTERO Prudential " & dataReader(1))
                End If
            Loop
            ' Setting index 0 raises the selection event, and the combo handler ignores index 0.
            ' The product list's index 0 is handled the same way only if its first entry is one of
            ' the header texts.
            cmbCombo.SelectedIndex = 0
            myConnection.Close()
            cmbProduct.SelectedIndex = 0
        Catch oleerror As OleDbException
            MessageBox.Show(oleerror.Message, strMsgBoxHeaderInfo)
        Finally
            ' Either reader may still be Nothing or open if an exception happened before it was
            ' closed. The checks keep Finally from failing on that.
            If dm_dataReader IsNot Nothing AndAlso Not dm_dataReader.IsClosed Then dm_dataReader.Close()
            If dataReader IsNot Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
            myConnection.Close()
        End Try

    End Sub

    Private Sub cmbProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectedIndexChanged
        ' These texts are the header rows from the Product table. They must match the stored names
        ' exactly, or choosing a header would try to load it as a product.
        If cmbProduct.Text = "*****Select Product ********" Or cmbProduct.Text = "***** ULIP Product *********" Or cmbProduct.Text = "**** Traditional Product ****" Or cmbProduct.Text = "***** Health Product ******" Then
            Exit Sub
        End If
        Dim frmProduct As New frmProduct
        Try

            ' "New" and True mark a fresh quote with sequence 1 and no application number, in
            ' contrast to the "Edit" path in the retrieve handler. On any error a message is
            ' shown, but the form is still shown and this one hidden.
            frmProduct.Tag = "New"
            frmProduct.ProdType = "products"
            ' LoadProduct gets the display text minus its first 11 characters, the "OBTERO Pru "
            ' prefix added when the list is filled. This count and that prefix must change together.
            frmProduct.LoadProduct(cmbProduct.Text.Remove(0, 11), 1, True, "")
            frmProduct.objfMain = Me

            frmProduct.SetDefault()

        Catch ex As Exception
            MessageBox.Show("Login Assistant Unable to Load This Product", strMsgBoxHeaderInfo)
        End Try
        frmProduct.Show()
        Me.Hide()
    End Sub

    Private Sub btnRetrieve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetrieve.Click
        Dim dt_Reader As OleDbDataReader
        Dim dt_Reader1 As OleDbDataReader
        Dim myConnection2 As OleDbConnection
        Dim cmd1 As OleDbCommand
        Dim cmd2 As OleDbCommand
        Dim appCount As Integer
        ' The text-changed handler only enforces the minimum of 8 characters, so the 15-character
        ' maximum is checked here on click.
        If txtApplicationNumber.Text.Length < 8 Or txtApplicationNumber.Text.Length > 15 Then
            MessageBox.Show("Please Enter A valid Application Number (Minimum 8 Digits & Maximum 15 Digits)")
            txtApplicationNumber.Focus()
            Exit Sub
        End If
        myConnection2 = New OleDbConnection
        cmd1 = New OleDbCommand
        cmd2 = New OleDbCommand
        Try
            myConnection2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabasepath & ";Persist Security Info=False"
            myConnection2.Open()
            ' The count comes first so the arrays can be sized before reading. The same command
            ' and its single parameter are reused for the ordered select below.
            cmd1.CommandText = "select Count(APPLICATION_FORM_NO) from PQS_LA_PRODUCT_DETAILS WHERE PQS_LA_PRODUCT_DETAILS.APPLICATION_FORM_NO=?"
            cmd1.Parameters.AddWithValue("@AppNo", txtApplicationNumber.Text)
            cmd1.CommandType = CommandType.Text
            cmd1.Connection = myConnection2
            appCount = cmd1.ExecuteScalar
            If appCount > 0 Then
                cmd1.CommandText = "select * from PQS_LA_PRODUCT_DETAILS WHERE PQS_LA_PRODUCT_DETAILS.APPLICATION_FORM_NO=? ORDER BY PQS_LA_PRODUCT_DETAILS.PROD_SEQUENCE"
                dt_Reader = cmd1.ExecuteReader
                ' A VB array declared with bound appCount has appCount + 1 elements. Rows are read
                ' in PROD_SEQUENCE order into parallel arrays that share the index appCtr.
                Dim strProduct(appCount) As String
                Dim strProdSeq(appCount) As Integer
                Dim strPQSApp(appCount) As String
                Dim appCtr As Integer
                appCtr = 0
                Do While (dt_Reader.Read())
                    strProduct(appCtr) = dt_Reader("PROD_NAME")
                    strProdSeq(appCtr) = dt_Reader("PROD_SEQUENCE")
                    strPQSApp(appCtr) = dt_Reader("APPLICATION_NUMBER")
                    appCtr = appCtr + 1
                Loop
                dt_Reader.Close()
                cmd1.Dispose()
                Dim frmProduct As frmProduct
                Dim appCtr1 As Integer
                frmProduct = New frmProduct
                frmProduct.Tag = "Edit"
                cmd2.CommandText = "select * from PQS_LA_CUSTOMER_DETAILS WHERE PQS_LA_CUSTOMER_DETAILS.APPLICATION_FORM_NO=?"
                cmd2.Parameters.AddWithValue("@AppNo", txtApplicationNumber.Text)
                cmd2.CommandType = CommandType.Text
                cmd2.Connection = myConnection2
                dt_Reader1 = cmd2.ExecuteReader
                ' Should several customer rows match, each overwrites the fields, so the last row
                ' read wins. Date of birth parts go into the combo Tags rather than their Text. A
                ' "Yes" value ticks a box and any other value clears it.
                Do While (dt_Reader1.Read())
                    frmProduct.txtPDFirstName.Text = dt_Reader1("FIRST_NAME")
                    frmProduct.txtPDLastName.Text = dt_Reader1("LAST_NAME")
                    frmProduct.cmbPDDay.Tag = Date.Parse(dt_Reader1("DOB")).Day
                    frmProduct.cmbPDMonth.Tag = Date.Parse(dt_Reader1("DOB")).Month
                    frmProduct.cmbPDYear.Tag = Date.Parse(dt_Reader1("DOB")).Year
                    frmProduct.cmbPDGender.Text = dt_Reader1("GENDER")
                    frmProduct.cmbPDAgeProof.Text = dt_Reader1("AGE_PROOF")
                    frmProduct.cmbPDMaritalStatus.Text = dt_Reader1("MARITAL_STATUS")
                    frmProduct.chkPDStaff.Checked = IIf(dt_Reader1("STAFF") = "Yes", True, False)
                    '' Retrieving data for proposer NRI , Service tax and distancemarketing 
                    If Not (IsDBNull(dt_Reader1("ProposerNRI"))) Then
                        frmProduct.chkPDServiceTax.Checked = IIf(dt_Reader1("ProposerNRI") = "Yes", True, False)
                    End If
                    If Not (IsDBNull(dt_Reader1("DISTANCEMARKET"))) Then
                        frmProduct.chkPDDistanceMarket.Checked = IIf(dt_Reader1("DISTANCEMARKET") = "Yes", True, False)
                    End If

                Loop
                frmProduct.objfMain = Me
                ' Length - 2 stops at appCount - 1 and skips the spare slot. With appCount = 3
                ' this loads indexes 0 to 2.
                ' A solution saved as several rows under one name (its component plans) is loaded once.
                For appCtr1 = 0 To strProduct.Length - 2
                    ' Example: names A, A, B with sequences 1, 2, 3 load A with sequence 1 and its
                    ' first row's application number, then B with sequence 3. The dedup test
                    ' compares only neighbouring rows, so it depends on the PROD_SEQUENCE ordering
                    ' keeping a solution's rows together.
                    If appCtr1 = 0 OrElse strProduct(appCtr1) <> strProduct(appCtr1 - 1) Then frmProduct.LoadProduct(strProduct(appCtr1), strProdSeq(appCtr1), False, strPQSApp(appCtr1))
                Next
                ' The form is shown before its product list is updated, and the same dedup rule
                ' picks the names passed to UpdateProductList.
                frmProduct.Show()
                For appCtr1 = 0 To strProduct.Length - 2
                    If appCtr1 = 0 OrElse strProduct(appCtr1) <> strProduct(appCtr1 - 1) Then frmProduct.UpdateProductList(strProduct(appCtr1))
                Next

                Me.Hide()
            Else
                MessageBox.Show("No Data Available for the Given Application Form Number", strMsgBoxHeaderInfo)
            End If
        Catch oleerror As OleDbException
            MessageBox.Show(oleerror.Message, strMsgBoxHeaderInfo)
        Finally
            ' The readers and connection are closed here even when an OleDbException was caught
            ' and shown.
            If dt_Reader IsNot Nothing AndAlso Not dt_Reader.IsClosed Then dt_Reader.Close()
            If dt_Reader1 IsNot Nothing AndAlso Not dt_Reader1.IsClosed Then dt_Reader1.Close()
            myConnection2.Close()
        End Try
    End Sub

    Private Sub txtApplicationNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtApplicationNumber.KeyPress
        Dim charKeyAscii As Integer
        charKeyAscii = Asc(e.KeyChar)
        ' onlynumber gets the character code. A True result marks the key as handled, so the
        ' character never reaches the text box.
        e.Handled = onlynumber(charKeyAscii)
    End Sub

    Private Sub txtApplicationNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtApplicationNumber.TextChanged
        If txtApplicationNumber.Text.Length >= 8 Then
            btnRetrieve.Enabled = True
        Else
            btnRetrieve.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opened modally with Tag "APC", so this form stays visible and waits until that dialog
    ''' closes.
    ''' </summary>
    Private Sub btnAPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPC.Click
        Dim frmAPC As frmAPC
        frmAPC = New frmAPC
        frmAPC.Tag = "APC"
        frmAPC.ShowDialog()
    End Sub

    Private Sub cmbCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCombo.SelectedIndexChanged
        ' Index 0 is the entry selected at load, and -1 means no selection. Neither opens a
        ' product form.
        If cmbCombo.SelectedIndex <= 0 Then
            Exit Sub
        End If
        If cmbCombo.Text = "----- Select iSolutions ----------" Then
            Exit Sub
        End If
        Dim frmProduct As New frmProduct
        Try

            ' Same flow as the product list, but ProdType is "combo" and the removed prefix is 18
            ' characters instead of 11.
            frmProduct.Tag = "New"
            frmProduct.ProdType = "combo"
            ' The first 18 characters ("OBTERO Prudential ") are cut before the name is passed on.
            ' This count is tied to the prefix added when the combo list is filled.
            frmProduct.LoadProduct(cmbCombo.Text.Remove(0, 18), 1, True, "")
            frmProduct.objfMain = Me
            frmProduct.SetDefault()
        Catch ex As Exception
            MessageBox.Show("Login Assistant Unable to Load this Product", strMsgBoxHeaderInfo)
        End Try
        frmProduct.Show()
        Me.Hide()
    End Sub

    Private Sub btnUpdatePatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdatePatch.Click

    End Sub


    Private Sub picLA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLA.Click

    End Sub
End Class
