' Runs the immediate annuity product screen. It loads an application's saved product row from an
' OleDb table into the controls, and on form load it fills the combos and sets defaults. It keeps
' the annuity options in step with the applicant's marital status, works out the annuity or the
' purchase price through an Annuity object, and writes one illustration row to the IA table.
' LoadComplete and LoadEXE are shared gates: MaritalChange, AnnuityChange and Calculation do
' nothing while either is off, so handlers fired while controls are being filled have no effect.
' ValidateInputData ends by calling Calculation, which sets dAnnuityAmount, the value that
' EBI_Generate passes on through InsertProdToCombo.
Imports System.Data.OleDb
Partial Public Class ImmediateAnnuity
    Inherits Product
    ''' <summary>
    ''' Reads every product row stored under the application number and copies the columns into the
    ''' controls and the shared properties.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim oConn As New OleDbConnection
        Dim oComm As New OleDbCommand
        Dim oDR As OleDb.OleDbDataReader = Nothing
        oConn.ConnectionString = ConnectionString
        Try
        oConn.Open()
        oComm.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds each "?" placeholder by its position, so the parameter name only labels it.
        ' A Nothing application number is sent as an empty string.
        oComm.Parameters.AddWithValue("APPLICATION_NUMBER", If(strAppNo, String.Empty))
        oComm.Connection = oConn
        oDR = oComm.ExecuteReader
        ' Each row overwrites the controls, so the last row wins. With no rows, the controls keep
        ' their previous values. The handlers wait while the options are cleared and set (with
        ' none chosen there is no annuity to work out), then the screen is worked out once.
        LoadComplete = False
        Do While oDR.Read
            With oDR
                cmbPODPeriodicity.SelectedIndex = GetComboText(oDR("PERIODICITY"), cmbPODPeriodicity)
                txtPODPurchasePrice.Text = .Item("PURCHASEPRICE")
                txtPODSpouseAge.Text = .Item("SPOUSE_AGE")
                txtPODAnnuityAmount.Text = .Item("ANNUITYAMOUNT")
                optFRDAnnuityLifeWRPP.Checked = False
                optFRDAnnuityLifeWoRPP.Checked = False
                optFRDAnnuityJointWRPP.Checked = False
                optFRDAnnuityJointWoRPP.Checked = False
                optFRDAnnuityLifeGuarented.Checked = False
                If .Item("LIFEANNUITYROP") = "True" Then
                    optFRDAnnuityLifeWRPP.Checked = True
                ElseIf .Item("LIFEANNUITYWROP") = "True" Then
                    optFRDAnnuityLifeWoRPP.Checked = True
                ElseIf .Item("LASTSURVIVORROP") = "True" Then
                    optFRDAnnuityJointWRPP.Checked = True
                    txtPODSpouseAge.Text = .Item("SPOUSE_AGE")
                ElseIf .Item("LASTSURVIVORWROP") = "True" Then
                    optFRDAnnuityJointWoRPP.Checked = True
                    txtPODSpouseAge.Text = .Item("SPOUSE_AGE")
                ' The guaranteed-for column must hold at least four characters or Substring
                ' throws. It holds "True", one separator character and then the period text; for
                ' "True 10" the second Substring takes 7 - 5 = 2 characters from index 5, giving
                ' "10", which is then looked up in the combo.
                ElseIf .Item("LIFEANNUITYGUARANTEEDFOR").ToString().Substring(0, 4) = "True" Then
                    optFRDAnnuityLifeGuarented.Checked = True
                    cmbFRDAnnuityLifeGuarented.SelectedIndex = GetComboText(.Item("LIFEANNUITYGUARANTEEDFOR").ToString().Substring(5, .Item("LIFEANNUITYGUARANTEEDFOR").ToString().Length - 5), cmbFRDAnnuityLifeGuarented)
                End If
                ' The spouse date of birth is parsed three times with the current culture. The
                ' day, month and year are then matched to combo items by their text.
                cmbPODSPDay.SelectedIndex = GetComboText(Date.Parse(.Item("T_SPOUSEDOB")).Day, cmbPODSPDay)
                cmbPODSPMonth.SelectedIndex = GetComboText(Date.Parse(.Item("T_SPOUSEDOB")).Month, cmbPODSPMonth)
                cmbPODSPYear.SelectedIndex = GetComboText(Date.Parse(.Item("T_SPOUSEDOB")).Year, cmbPODSPYear)
                AppNo = .Item("APPLICATION_FORM_NO")
                cmbLAAddressProof.SelectedIndex = GetComboText(.Item("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
                cmbLAIdentityProof.SelectedIndex = GetComboText(.Item("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
                cmbLAIncomeProof.SelectedIndex = GetComboText(.Item("INCOME_PROOF").ToString(), cmbLAIncomeProof)
                MicrCode = .Item("MICR_CODE")
                PinCode = .Item("PIN_CODE")
                TotalFPD = .Item("COLLECTEDPRODUCTFPD")
                cmbLAPayModeFPD.SelectedIndex = GetComboText(.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
                ' Only the exact text "Submitted" gives True; any other value, including an empty
                ' one, gives False.
                IsSignedBI = IIf(.Item("EBI_PROOF").ToString = "Submitted", True, False)
                IsHtWtSubmitted = IIf(.Item("HT_WT").ToString = "Submitted", True, False)
                IsNomPropAppointee = IIf(.Item("NOM_AP").ToString = "Submitted", True, False)
            End With
        Loop
        LoadComplete = True
        PopulateUpfront()
        Finally
            ' Runs even when a read or a cast throws, and closes the reader before the connection
            ' it reads from.
            If oDR IsNot Nothing Then oDR.Close()
            oComm.Dispose()
            oConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the screen. The gate stays closed while combos and defaults are filled, then opens
    ''' before the spouse age is shown and the marital rules are applied.
    ''' </summary>
    Private Sub ImmediateAnnuity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters()
        iMaxAge = 100
        iMinAge = objParameterToRead.getValueForSArray("LTI_MinApplicantAge", 0)
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)
        If blnSetData = True Then
            UpdateLASection()
        End If

        Me.PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)

        Me.PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)

        Me.PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The indexes assume the day and month combos list their items in order starting at 1, so
        ' today's day and month minus one select them. The month comes from a formatted string
        ' that DatePart converts back to a date.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' The year list runs from the oldest allowed spouse to the youngest. For example, with a
        ' current year Y, a minimum spouse age of 18 and a maximum of 70, the years are Y-70 to
        ' Y-18, and index 0 picks Y-70. If the minimum were above the maximum, no years would be
        ' added.
        Dim iEndingYear As Integer = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim iStartYear As Integer = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        For i As Integer = iEndingYear To iStartYear
            cmbPODSPYear.Items.Add(i)
        Next
        cmbPODSPYear.SelectedIndex = 0

        Me.PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        txtPODPurchasePrice.Text = "200000"
        cmbPODPeriodicity.SelectedIndex = 0
        cmbFRDAnnuityLifeGuarented.SelectedIndex = 0

        Call cmbPODSPAge_SelectedIndexChanged(sender, e)
        LoadComplete = True
        ' The date is built month first and read month first whatever the culture.
        txtPODSpouseAge.Text = AgeCalculation(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture))
        MaritalChange()
        'Payment Mode Changes 20 August 2008
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = "Yearly"
        End If

        objParameterToRead = Nothing

        MaritalChange()
    End Sub
    ''' <summary>
    ''' The two joint options are disabled on every call, even while the gate is closed. Everything
    ''' else runs only after loading ends with LoadEXE set.
    ''' </summary>
    Overrides Sub MaritalChange()

        optFRDAnnuityJointWRPP.Enabled = False
        optFRDAnnuityJointWoRPP.Enabled = False
        If Not LoadComplete Or LoadEXE = False Then
        Else
            ' A change to any status but "MARRIED" resets the choice to the single-life option
            ' checked here; a married applicant keeps the chosen option. The joint options are
            ' enabled only for "MARRIED".
            If UCase(MaritalStatus) <> "MARRIED" Then
                optFRDAnnuityLifeWoRPP.Checked = True
                optFRDAnnuityJointWoRPP.Checked = False
                optFRDAnnuityJointWRPP.Checked = False
            End If

            optFRDAnnuityJointWRPP.Enabled = False
            optFRDAnnuityJointWoRPP.Enabled = False
            ' The spouse age box and its label are hidden first, then shown again only for a
            ' married applicant who has a joint option checked.
            txtPODSpouseAge.Visible = False
            lblFRDSpouseAge.Visible = False

            If UCase(MaritalStatus) = "MARRIED" Then
                optFRDAnnuityJointWRPP.Enabled = True
                optFRDAnnuityJointWoRPP.Enabled = True

                If optFRDAnnuityJointWoRPP.Checked Or optFRDAnnuityJointWRPP.Checked Then
                    txtPODSpouseAge.Visible = True
                    lblFRDSpouseAge.Visible = True
                End If

            Else
                optFRDAnnuityJointWRPP.Enabled = False
                optFRDAnnuityJointWoRPP.Enabled = False
            End If
            ' When no option is checked, for example for a married applicant with no choice yet,
            ' the life option with return is checked so that Calculation always finds a type.
            If optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityLifeWoRPP.Checked = False And _
    optFRDAnnuityJointWRPP.Checked = False And optFRDAnnuityJointWoRPP.Checked = False And _
    optFRDAnnuityLifeGuarented.Checked = False Then
                optFRDAnnuityLifeWRPP.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' The guarantee period combo is enabled only while the guaranteed option is checked. The
    ''' spouse age box is shown for joint options but stays disabled, because Calculation writes it
    ''' from the date combos.
    ''' </summary>
    Private Sub AnnuityChange()
        If Not LoadComplete Or LoadEXE = False Then
        Else
            cmbFRDAnnuityLifeGuarented.Enabled = False
            txtPODSpouseAge.Enabled = False
            lblFRDSpouseAge.Enabled = False

            If optFRDAnnuityJointWRPP.Checked Or optFRDAnnuityJointWoRPP.Checked Then
                txtPODSpouseAge.Visible = True
                lblFRDSpouseAge.Visible = True
            End If
            If optFRDAnnuityLifeGuarented.Checked Then cmbFRDAnnuityLifeGuarented.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the option being cleared and for the one being set. Moving
    ''' between two options that have handlers here therefore runs AnnuityChange and PopulateUpfront
    ''' twice.
    ''' </summary>
    Private Sub optFRDAnnuityJointWRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWRPP.CheckedChanged
        AnnuityChange()
        PopulateUpfront()
    End Sub

    Private Sub optFRDAnnuityJointWoRPP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWoRPP.CheckedChanged
        AnnuityChange()
        PopulateUpfront()
    End Sub

    Private Sub optFRDAnnuityLifeGuarented_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeGuarented.CheckedChanged
        AnnuityChange()
        PopulateUpfront()
    End Sub
    Public Overrides Sub PopulateTerm()
    End Sub
    ''' <summary>
    ''' Works out the figures from the screen and returns False when the gate is closed or the joint
    ''' age check fails. On success it sets the current age boxes and either dAnnuityAmount or
    ''' dPurchaseAmount.
    ''' </summary>
    Private Function Calculation() As Boolean
        Dim AnnuityMaster As Annuity
        Dim iAnnuity As Integer
        Dim iAnnuityGuarentee As Integer
        Dim sngPurchasePrice As Double
        Dim sngAnnuity As Double
        Dim xParameter As TradInputParameter
        Dim iSex As Integer
        Dim iCurrentSpouseAge As Integer
        Dim spouseage As Integer
        Dim appage As Integer
        If Not LoadComplete Or LoadEXE = False Then Return False
        AnnuityMaster = New Annuity()
        xParameter = New TradInputParameter()

        ' Any gender other than "FEMALE" gets sex code 1, which the joint age check below relies
        ' on.
        If Gender.ToUpper() = "FEMALE" Then
            iSex = 2
        Else
            iSex = 1
        End If
        xParameter.Gender = Gender
        If Not (cmbPODSPDay.Text = "" Or cmbPODSPMonth.Text = "" Or cmbPODSPYear.Text = "") Then
            appdob = CDate(DateOfBirth)
            spousedob = Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)

            xParameter.DateOfBirth = appdob
            xParameter.SpouseBirthDate = spousedob
        End If

        appage = Age
        spouseage = AgeCalculation_IA(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture))
        iCurrentSpouseAge = CInt(spouseage.ToString())
        txtPODCurrentAge.Text = Trim(Str(appage))
        txtPODSpouseAge.Text = Trim(Str(iCurrentSpouseAge))


        '**** Immediate Annuity Type (Life Annuity, Last Survivor etc) ****
        If optFRDAnnuityJointWRPP.Checked Then
            iAnnuity = 4
        ElseIf optFRDAnnuityJointWoRPP.Checked Then
            iAnnuity = 5
        ElseIf optFRDAnnuityLifeWRPP.Checked Then
            iAnnuity = 1
        ElseIf optFRDAnnuityLifeWoRPP.Checked Then
            iAnnuity = 2
        ElseIf optFRDAnnuityLifeGuarented.Checked Then
            iAnnuity = 3
            If cmbFRDAnnuityLifeGuarented.SelectedIndex = 0 Then
                iAnnuityGuarentee = 0
            ElseIf cmbFRDAnnuityLifeGuarented.SelectedIndex = 1 Then
                iAnnuityGuarentee = 1
            ElseIf cmbFRDAnnuityLifeGuarented.SelectedIndex = 2 Then
                iAnnuityGuarentee = 2
            End If
        End If
        ' Applies only to joint options with sex code 2: a spouse younger than the applicant
        ' minimum age clears dAnnuityAmount and stops the calculation.
        If optFRDAnnuityJointWRPP.Checked Or optFRDAnnuityJointWoRPP.Checked Then
            If iSex = 2 And iCurrentSpouseAge < iMinAge Then
                dAnnuityAmount = 0
                MsgBox("Invalid Age", MsgBoxStyle.OkOnly, "Validation")
                Return False
            End If
        End If
        ' When neither mode button is checked, both amounts stay 0 and the Else branch below runs
        ' with 0 as its input.
        If rdoPurchase.Checked Then
            sngPurchasePrice = CDbl(txtPODPurchasePrice.Text)
            sngAnnuity = CDbl(0)
        ElseIf RdAnnuity.Checked Then
            sngPurchasePrice = CDbl(0)
            sngAnnuity = CDbl(txtPODAnnuityAmount.Text)

        End If
        ' Purchase mode, or annuity mode with periodicityCheck set, takes the first branch, and
        ' its result becomes dAnnuityAmount. Otherwise the entered annuity is passed as the second
        ' argument and the result becomes dPurchaseAmount. CInt rounds halves to even, so 1234.5
        ' becomes 1234 and 1235.5 becomes 1236.
        If rdoPurchase.Checked Or (RdAnnuity.Checked And periodicityCheck = True) Then
            dAnnuityAmount = CInt(AnnuityMaster.calculateAnnuity(sngPurchasePrice, 0, cmbPODPeriodicity.Text, 0, xParameter, iAnnuity, iAnnuityGuarentee))
        Else
            dPurchaseAmount = CInt(AnnuityMaster.calculateAnnuity(0, sngAnnuity, cmbPODPeriodicity.Text, 0, xParameter, iAnnuity, iAnnuityGuarentee))
            ' The annuity asked for is the one the illustration and the saved rows carry.
            dAnnuityAmount = CInt(sngAnnuity)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the whole-year gap between the two birth dates. Gender code 1 measures from the
    ''' applicant to the spouse, and any other code measures the reverse, swapping the month and day
    ''' roles to match. For code 1, an applicant born in month 6 of year Y and a spouse born in
    ''' month 3 of year Y+5 give 5 - 1 = 4. A negative gap is returned without the month and day
    ''' adjustment.
    ''' </summary>
    Public Function getAgeDifference(ByVal appdob As Date, ByVal SpouseDOB As Date, ByVal iGender As Integer) As Integer

        Dim AgeDiff As Integer
        Dim appDay As Integer
        Dim appMonth As Integer
        Dim Spouseday As Integer
        Dim Spousemnth As Integer
        If iGender = 1 Then
            AgeDiff = SpouseDOB.Year - appdob.Year
            appMonth = appdob.Month
            appDay = appdob.Day
            Spousemnth = SpouseDOB.Month
            Spouseday = SpouseDOB.Day
        Else
            AgeDiff = appdob.Year - SpouseDOB.Year
            appMonth = SpouseDOB.Month
            appDay = SpouseDOB.Day
            Spousemnth = appdob.Month
            Spouseday = appdob.Day
        End If

        If AgeDiff >= 0 Then
            If (appMonth > Spousemnth) Then
                AgeDiff = AgeDiff - 1
            ElseIf (appMonth < Spousemnth) Then
                ' The later birthday falls later in the year, so the year gap stands.
            ElseIf (appDay > Spouseday) Then
                AgeDiff = AgeDiff - 1
            ElseIf (appDay < Spouseday) Then
                ' The later birthday falls later in the month, so the year gap stands.
            End If
        End If

        Return AgeDiff
    End Function
    ''' <summary>
    ''' Adds the product to the combo with whatever dAnnuityAmount holds at that moment, which is 0
    ''' after a failed joint age check.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        InsertIntoCombo(StrProductName, dAnnuityAmount, "Yearly", dAnnuityAmount)
    End Sub

    ''' <summary>
    ''' Counts the span between the dates on a 30/360 basis, treating day 31 as 30. From day 15 of
    ''' month 3 in year A to day 10 of month 6 in year A+2: nFullYear = 1, nMonth = 9, nMonthToDate
    ''' = 5, nDays = 10, nDaysFrmDt = 15. That gives (14*30 + 10 + 15 + 360)/360 = 805/360, about
    ''' 2.236.
    ''' </summary>
    Function YearFRAC(ByVal date1 As Date, ByVal date2 As Date, ByVal sGender_LTI As String) As Double
        Dim nMonth, nDays, nFullYear, nDaysFrmDt, nMonthToDate As Double
        Dim FrmDt As Date
        Dim ToDt As Date
        If date1 < date2 Then
            FrmDt = date1
            ToDt = date2
        Else
            FrmDt = date2
            ToDt = date1
        End If
        nFullYear = Microsoft.VisualBasic.DateDiff(DateInterval.Year, FrmDt, ToDt) - 1
        nDays = IIf(Convert.ToInt64(ToDt.Day) = 31, 30, Convert.ToInt64(ToDt.Day))
        nDaysFrmDt = 30 - Convert.ToInt64(FrmDt.Day)
        If nDaysFrmDt < 0 Then nDaysFrmDt = 0
        If nDays < 0 Then nDays = 0
        ' Within one calendar year DateDiff minus 1 is -1, which takes off the twelve months that
        ' nMonth and nMonthToDate then count twice.
        nMonth = 12 - Convert.ToInt64(FrmDt.Month)
        nMonthToDate = 12 - (12 - Convert.ToInt64(ToDt.Month) + 1)

        If nMonth < 0 Then nMonth = 0
        If nMonthToDate < 0 Then nMonthToDate = 0
        YearFRAC = ((nMonth + nMonthToDate) * 30 + nDays + nDaysFrmDt + nFullYear * 360) / 360
        ' The sign depends on the order of the arguments and the gender. For "FEMALE" the result
        ' is negative when date1 is earlier and positive when it is later. For any other gender
        ' the result is negative when date1 is later. Equal dates give 0.
        If date1 < date2 And sGender_LTI.ToUpper = "FEMALE" Then
            YearFRAC = YearFRAC * -1
        ElseIf date1 > date2 And sGender_LTI.ToUpper = "FEMALE" Then
            YearFRAC = YearFRAC
        ElseIf date1 > date2 Then
            YearFRAC = YearFRAC * -1
        ElseIf FrmDt = ToDt Then
            YearFRAC = 0
        End If
    End Function
    ''' <summary>
    ''' Builds the illustration row from the checked option. Only the joint options carry the spouse
    ''' date as month/day/year; every other option sends "NA". With no option checked, the plan text
    ''' is Nothing and is written as an empty literal.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        Dim strJointAge As String = "NA"
        Dim strPlanOpt As String

        If optFRDAnnuityLifeWRPP.Checked Then
            strPlanOpt = optFRDAnnuityLifeWRPP.Text
        ElseIf optFRDAnnuityLifeWoRPP.Checked Then
            strPlanOpt = optFRDAnnuityLifeWoRPP.Text
        ElseIf optFRDAnnuityLifeGuarented.Checked Then
            strPlanOpt = optFRDAnnuityLifeGuarented.Text & cmbFRDAnnuityLifeGuarented.Text & " Years"
        ElseIf optFRDAnnuityJointWRPP.Checked Then
            strPlanOpt = optFRDAnnuityJointWRPP.Text
            strJointAge = String.Concat(cmbPODSPMonth.Text, "/", cmbPODSPDay.Text, "/", _
                cmbPODSPYear.Text).ToString
        ElseIf optFRDAnnuityJointWoRPP.Checked Then
            strPlanOpt = optFRDAnnuityJointWoRPP.Text
            strJointAge = String.Concat(cmbPODSPMonth.Text, "/", cmbPODSPDay.Text, "/", _
                cmbPODSPYear.Text).ToString
        End If
        Call InsertProdToCombo()
        objDB = New DBSQL
        ' The IA table is emptied first, so it holds only the row inserted below. Slot 0 of the
        ' shared strSQL array is reused for both statements.
        strSQL(0) = "Delete * from IA"
        objDB.ExecuteNonSql(strSQL)
        strSQL(0) = "Insert into IA values "
        strSQL(0) &= "('" & CStr(FirstName & " " & LastName).Replace("'", "''") & "',"

        strSQL(0) &= "'" & EscapeSqlText(DateOfBirth) & "',"
        strSQL(0) &= "'" & EscapeSqlText(Gender) & "',"
        strSQL(0) &= "'" & EscapeSqlText(strJointAge) & "',"
        strSQL(0) &= "'" & EscapeSqlText(strPlanOpt) & "',"
        strSQL(0) &= "'" & EscapeSqlText(cmbPODPeriodicity.Text) & "',"
        strSQL(0) &= "'" & EscapeSqlText(txtPODPurchasePrice.Text) & "',"
        ' NoServiceTax is written without quotes. The service tax, education cess and total boxes
        ' must hold whole-number text for Convert.ToInt64.
        strSQL(0) &= "'" & dAnnuityAmount & "'," & NoServiceTax & ",'" & _
            Convert.ToInt64(txtServiceTax.Text) & "','" & Convert.ToInt64(txtEduCess.Text) & "','" & Convert.ToInt64(txtTotalAmount.Text) & "')"
        objDB.ExecuteNonSql(strSQL)
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL literal, turning it's into
    ''' it''s. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The checks run in order and the first one that fails sets the result to False and skips the
    ''' rest. A True result from ValidateBasicInput counts as a failure. Calculation runs last, so
    ''' the figures are worked out only when every earlier check passes.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim Validation As Boolean = True

        If objFrmProduct.ValidateBasicInput Then
            Validation = False
        ElseIf ValidatePurchasePrice() = False Then
            txtPODPurchasePrice.Focus()
            Validation = False
        ElseIf cmbPODPeriodicity.SelectedIndex = -1 Then
            MessageBox.Show("", StrProductName)
            cmbPODPeriodicity.Focus()
            Validation = False
        ElseIf Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("In Spouse Date of Birth, The Day is not present on this month Please Select Another Day", StrProductName)
            Validation = False
        ElseIf Age > iMaxAge Or Age < iMinAge Then
            MessageBox.Show("Age should be between " & iMinAge & " and " & iMaxAge, StrProductName)
            Validation = False
        ElseIf (Integer.Parse(txtPODSpouseAge.Text.Trim) < iMinSpouseAge Or Integer.Parse(txtPODSpouseAge.Text.Trim) > iMaxSpouseAge) Then
            MessageBox.Show("Spouse Age should be between " & iMinSpouseAge & " and " & iMaxSpouseAge, StrProductName)
            Validation = False
        ElseIf Calculation() = False Then
            Validation = False
        End If
        Return Validation
    End Function

    Public Sub btnGenerateQPE_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerateQPE.Click
        ' The report path is relative, so it resolves against the current working directory.
        QPE(objFrmProduct, "QPE\QPE_IA.rpt")
    End Sub
End Class
