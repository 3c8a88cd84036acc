' Reloads a saved application's product details from the database into this form's combo boxes and
' properties, and derives sum-assured multiples and output sizing from values on the form.
' LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS rows for one application number and copies each
' column into the UI. calculateSAmultiple maps Age to a multiple. EBI_Generate parses the modal
' premium text, sizes Output from it, then runs the input and scenario steps in sequence.
Imports System.Data.OleDb
Partial Public Class GrandParentSolutionConservative
    Inherits Product
    ''' <summary>
    ''' The value 30 is also the upper age bound of the 26–30 band in calculateSAmultiple, so
    ''' changing it shifts that band.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim ConnNew As New OleDbConnection
        Dim cmdNew As New OleDbCommand
        ConnNew.ConnectionString = ConnectionString
        ConnNew.Open()
        Dim rstat As OleDbDataReader = Nothing
        Try
        cmdNew.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' The ? placeholder is bound by position. A Nothing application number is sent as an empty
        ' string, which matches no rows and leaves the form unchanged.
        cmdNew.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdNew.Connection = ConnNew

        rstat = cmdNew.ExecuteReader()
        ' Every matching row overwrites the same controls and properties, so if rows are
        ' duplicated, the last one read wins.
        While rstat.Read = True


            cmbPaymentMode.SelectedIndex = Common.GetComboText(rstat("MODEOFPAYMENT"), cmbPaymentMode)
            ' The ECS city combo and its label are shown only for Monthly-ECS and hidden for any
            ' other mode.
            If rstat("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(rstat("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            AppNo = rstat("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(rstat("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(rstat("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(rstat("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = rstat("MICR_CODE")
            PinCode = rstat("PIN_CODE")
            TotalFPD = rstat("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(rstat("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each flag is True only when the column text is exactly "Submitted"; a DBNull reads
            ' as empty text and gives False.
            IsSignedBI = IIf(rstat("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(rstat("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(rstat("NOM_AP").ToString = "Submitted", True, False)

        End While
        Finally
        ' Runs even if reading a column throws, closing the reader, disposing the command and
        ' closing the connection in that order.
        If rstat IsNot Nothing Then rstat.Close()
        cmdNew.Dispose()
        ConnNew.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()

        Product.BaseProdPaymentMode = cmbPaymentMode.Text

        Dim dServTaxRate As Double = 0.03
        ' Integer.Parse throws a FormatException on empty or non-numeric premium text.
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtModalPremium.Text)


    End Sub

    Function calculateSAmultiple() As Double
        Dim dsaMultiple As Double
        ' Bands are tested in order and any match overwrites the earlier value. For example, Age
        ' 28 gives 25, Age 40 gives 10, and Age 64 or above gives 7.
        If Age <= 17 Then
            dsaMultiple = 10
        End If
        If Age >= 18 And Age <= 25 Then
            dsaMultiple = 30
        End If
        If Age >= 26 And Age <= iRowsPerPage_GSIP Then
            dsaMultiple = 25
        End If
        If Age >= 31 And Age <= 35 Then
            dsaMultiple = 15
        End If
        If Age >= 36 And Age < 40 Then
            dsaMultiple = 15
        End If
        If Age >= 40 And Age <= 45 Then
            dsaMultiple = 10
        End If
        If Age >= 46 And Age <= 50 Then
            dsaMultiple = 10
        End If
        If Age >= 51 And Age <= 55 Then
            dsaMultiple = 10
        End If
        If Age >= 56 And Age <= 60 Then
            dsaMultiple = 10
        End If
        If Age >= 61 And Age <= 63 Then
            dsaMultiple = 10
        End If
        If Age >= 64 Then
            dsaMultiple = 7
        End If
        Return dsaMultiple
    End Function

#Region "Create Output Table"
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ' A premium text of "20" gives iTerm_WB 20, and ReDim then gives Output indices 0 to 20,
        ' which is 21 elements.
        iTerm_WB = Integer.Parse(txtModalPremium.Text)
        ReDim Output(iTerm_WB)
        dSumAssured = txtModalPremium.Text
        generateInput()
        EBI_Generate_Scenario_WB()
    End Sub
#End Region
End Class
