' Reloads a saved application's product details from PQS_LA_PRODUCT_DETAILS into the form's
' controls and properties, keyed by application number. LoadDataonProduct opens a connection with
' the inherited ConnectionString and runs a parameterized query. It copies each row's columns into
' combo selections through Common.GetComboText, and into text boxes and flags. Matched rows are
' applied in turn, so a later row overwrites most values an earlier one set. The Finally block
' releases the reader, the command and the connection.
Imports System.Data.OleDb
Partial Public Class PureProtect
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim strQuery As String
        Dim cnnOleDB As OleDbConnection
        Dim cmdOleDB As OleDbCommand
        Dim drOleDB As OleDbDataReader = Nothing
        cnnOleDB = New OleDbConnection
        cmdOleDB = New OleDbCommand
        cnnOleDB.ConnectionString = ConnectionString
        cnnOleDB.Open()
        Try
        strQuery = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmdOleDB.CommandText = strQuery
        ' OleDb binds "?" placeholders by position, not by name. A Nothing application number is
        ' sent as an empty string.
        cmdOleDB.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmdOleDB.Connection = cnnOleDB
        Dim dtDate As Date
        drOleDB = cmdOleDB.ExecuteReader()
        While drOleDB.Read()
            Me.cmbPODProductType.SelectedIndex = Common.GetComboText(drOleDB("PRODUCTTYPE"), cmbPODProductType)
            Me.cmbPODPaymentMode.SelectedIndex = Common.GetComboText(drOleDB("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city is filled and shown only for the exact mode "Monthly-ECS"; any other
            ' mode hides both the label and the combo.
            If drOleDB("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = Common.GetComboText(drOleDB("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            txtPODSumAssured.Text = drOleDB("BASEPLANSUMASSURED")
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(drOleDB("PRODUCTTERM"), cmbPODTermofIllustration)
            ' Rider 1's term always mirrors the product term.
            Me.txtPODRiderTerm1.Text = CStr(drOleDB("PRODUCTTERM"))
            ' Riders 2 and 3 are checked and filled only when their amount is nonzero. A zero
            ' leaves those controls untouched.
            If drOleDB("ADBR_SA") <> 0 Then
                Me.chkPODRider2.Checked = True
                Me.txtPODRiderAmountCover2.Text = drOleDB("ADBR_SA")
                Me.txtPODRiderTerm2.Text = CStr(drOleDB("ADBR_TERM"))
            End If

            If drOleDB("T_WOPR_PREMIUM") <> 0 Then
                chkPODRider3.Checked = True
                txtPODRiderTerm3.Text = drOleDB("WOPR_TERM")
            End If

            ' The commencement date is parsed once for each combo. For example, 15 March 2020
            ' passes 15, 3 and 2020 to Common.GetComboText.
            cmbPODPCDay.SelectedIndex = Common.GetComboText(Date.Parse(drOleDB("POLICY_COMMENCE_DATE")).Day, cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = Common.GetComboText(Date.Parse(drOleDB("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = Common.GetComboText(Date.Parse(drOleDB("POLICY_COMMENCE_DATE")).Year, cmbPODPCYear)
            Me.AppNo = drOleDB("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(drOleDB("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(drOleDB("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(drOleDB("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = drOleDB("MICR_CODE")
            PinCode = drOleDB("PIN_CODE")
            TotalFPD = drOleDB("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(drOleDB("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only when the column text is exactly "Submitted", with case
            ' mattering.
            IsSignedBI = IIf(drOleDB("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drOleDB("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drOleDB("NOM_AP").ToString = "Submitted", True, False)
            ' The PAN column is trimmed and upper-cased before comparison, so " pan " still sets
            ' IsPan. At most one of the three PAN flags ends up True.
            IsPan = IIf(drOleDB("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(drOleDB("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(drOleDB("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While
        Finally
        ' The reader stays Nothing if the query fails before ExecuteReader returns.
        If drOleDB IsNot Nothing Then drOleDB.Close()
        cmdOleDB.Dispose()
        cnnOleDB.Close()
        End Try
    End Sub


End Class
