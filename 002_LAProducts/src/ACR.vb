''' <summary>
''' Shows a questionnaire form for one application number, fills it from the PQS_MA table if a row
''' exists, and saves it back. ApplicationNumber must be set before the form loads, because ACR_Load
''' uses it to query that row and sets ApplicationNumberExit. submitButton_Click later reads that
''' flag to choose between a plain insert and a delete followed by an insert. The CheckedChanged and
''' SelectedIndexChanged handlers show or hide detail fields. The KeyPress, TextChanged and
''' LostFocus handlers keep the income boxes numeric and update their total.
''' </summary>
Public Class ACR
    Private AppNo As String
    Private objDB As New DBSQL
    ''' <summary>
    ''' True when ACR_Load found a stored row for AppNo; submitButton_Click reads it to decide
    ''' whether the old row is deleted first.
    ''' </summary>
    Private ApplicationNumberExit As Boolean
    Public Property ApplicationNumber() As String
        Get
            Return AppNo
        End Get
        Set(ByVal Value As String)
            AppNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Parses the text as a Long with invariant culture and writes it back, so only a plain integer
    ''' reaches the SQL text. Surrounding spaces and a leading sign are accepted, so " -7 " gives
    ''' "-7". Text such as "1,000" or "abc" makes Long.Parse throw instead.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As String) As String
        Return Long.Parse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub cancelBtn_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles cancelBtn.Click
        ' When the form is shown as a dialog, setting DialogResult closes it; the caller sees No
        ' here and Yes after a successful submit.
        Me.DialogResult = DialogResult.No
    End Sub

    ''' <summary>
    ''' Each of the four health checkboxes shows its label and detail box only while it is ticked;
    ''' ACR_Load relies on this when it sets Checked from stored values.
    ''' </summary>
    Private Sub physicalhandicapCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles physicalhandicapCheckBox.CheckedChanged
        physicalhandicapLabel.Visible = physicalhandicapCheckBox.Checked
        physicalhandicapTextBox.Visible = physicalhandicapCheckBox.Checked
    End Sub

    Private Sub mentalCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mentalCheckBox.CheckedChanged
        mentalLabel.Visible = mentalCheckBox.Checked
        mentalTextBox.Visible = mentalCheckBox.Checked

    End Sub

    Private Sub historyCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles historyCheckBox.CheckedChanged
        historyLabel.Visible = historyCheckBox.Checked
        historyTextBox.Visible = historyCheckBox.Checked
    End Sub

    Private Sub medicalCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles medicalCheckBox.CheckedChanged
        medicalLabel.Visible = medicalCheckBox.Checked
        medicalTextBox.Visible = medicalCheckBox.Checked
    End Sub

    Private Sub incomeproofComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles incomeproofComboBox.SelectedIndexChanged
        ' Only the "Others" item reveals the free-text proof box; ValidateInputs requires that box
        ' to be filled only in that case.
        If incomeproofComboBox.SelectedItem = "Others" Then
            incomeproofothersTextBox.Visible = True
        Else
            incomeproofothersTextBox.Visible = False
        End If
    End Sub

    Private Sub txtincome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles incomedetailsothersTextBox.KeyPress, incomedetailsagricultureTextBox.KeyPress, incomedetailsSalariedTextBox.KeyPress, incomedetailsbusinessTextBox.KeyPress, incomedetailstotalTextBox.KeyPress
        ' Common.onlynumber's result becomes Handled, so a True return stops the key from reaching
        ' the box. The same handler covers all five income boxes, the total included.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    Private Sub ACRonlystring_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles anyotherriskTextBox.KeyPress, natureofworkTextBox.KeyPress, purposeofinsuranceTextBox.KeyPress, livestobeinsuredTextBox.KeyPress, livestobeinsuredreleatedtoyouYesTextBox.KeyPress
        ' Same pattern as the income boxes, with Common.onlystring deciding which keys the
        ' text-only fields accept.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlystring(KeyAscii)
    End Sub

    Private Sub txtincome_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles incomedetailstotalTextBox.TextChanged, incomedetailsSalariedTextBox.TextChanged, incomedetailsbusinessTextBox.TextChanged, incomedetailsagricultureTextBox.TextChanged, incomedetailsothersTextBox.TextChanged
        ' An emptied income box is reset to "0" so that the Integer.Parse calls in
        ' txtincome_LostFocus never see empty text. Assigning Text raises TextChanged again, but
        ' the text is then non-empty, so the reset stops after one pass.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    
    Private Sub txtincome_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles incomedetailsagricultureTextBox.LostFocus, incomedetailsbusinessTextBox.LostFocus, incomedetailsSalariedTextBox.LostFocus, incomedetailsothersTextBox.LostFocus
        ' Recomputes the total from the four part boxes whenever one of them loses focus; the
        ' total box is not a trigger. For example, 100, 0, 50 and 0 give 150. A value outside the
        ' Integer range makes Integer.Parse throw.
        Me.incomedetailstotalTextBox.Text = (Integer.Parse(Me.incomedetailsSalariedTextBox.Text) + Integer.Parse(Me.incomedetailsbusinessTextBox.Text) + Integer.Parse(Me.incomedetailsagricultureTextBox.Text) + Integer.Parse(Me.incomedetailsothersTextBox.Text)).ToString
    End Sub


    Private Sub livestobeinsuredreleatedtoyouRadioButtonYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles livestobeinsuredreleatedtoyouRadioButtonYes.CheckedChanged
        ' These two handlers set fixed visibility without reading Checked, so whichever radio
        ' button's event runs last decides whether the details box shows.
        livestobeinsuredreleatedtoyouYesLabel.Visible = True
        livestobeinsuredreleatedtoyouYesTextBox.Visible = True
    End Sub

    Private Sub livestobeinsuredreleatedtoyouRadioButtonNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles livestobeinsuredreleatedtoyouRadioButtonNo.CheckedChanged
        livestobeinsuredreleatedtoyouYesLabel.Visible = False
        livestobeinsuredreleatedtoyouYesTextBox.Visible = False
    End Sub
    Private Sub ACR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsQuestions As DataSet
        Dim strSQL As String
        ' Looks up the stored answers for the current application number, with the number quoted
        ' through SqlText.
        strSQL = "Select * from PQS_MA where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        dsQuestions = CType(objDB.ExecuteSQLQuery(strSQL, DBSQL.ReturnType.DataSet), DataSet)
        ' Any match counts as an existing record, but only the first row is read into the form.
        If dsQuestions.Tables(0).Rows.Count >= 1 Then
            ApplicationNumberExit = True
            ' Common.GetComboText's result is used directly as the SelectedIndex for the stored
            ' text in that combo.
            natureofproposalComboBox.SelectedIndex = Common.GetComboText(dsQuestions.Tables(0).Rows(0)("NatureofProposal"), natureofproposalComboBox)
            purposeofinsuranceTextBox.Text = dsQuestions.Tables(0).Rows(0)("PurposeofInsurance")
            natureofworkTextBox.Text = dsQuestions.Tables(0).Rows(0)("Natureofwork")
            livestobeinsuredTextBox.Text = dsQuestions.Tables(0).Rows(0)("HLIP")
            howlonglivestobeinsuredinYearsComboBox.SelectedIndex = Common.GetComboText(dsQuestions.Tables(0).Rows(0)("HLIPYears"), howlonglivestobeinsuredinYearsComboBox)
            howlonglivestobeinsuredinMonthesComboBox.SelectedIndex = Common.GetComboText(dsQuestions.Tables(0).Rows(0)("HLIPMonthes"), howlonglivestobeinsuredinMonthesComboBox)
            ' ILIP is used as a Boolean. Only the Yes case restores the details text, because that
            ' box is only meaningful when Yes is chosen.
            If (dsQuestions.Tables(0).Rows(0)("ILIP")) Then
                livestobeinsuredreleatedtoyouRadioButtonYes.Checked = True
                livestobeinsuredreleatedtoyouYesTextBox.Text = dsQuestions.Tables(0).Rows(0)("ILIPDetails")
            Else
                ' Clearing Yes does not tick No, so neither radio button may be checked after
                ' loading a False value.
                livestobeinsuredreleatedtoyouRadioButtonYes.Checked = False
            End If
            ' Assigning these texts raises the TextChanged handler, but the total is taken from
            ' the stored TotalIncome rather than recomputed here.
            incomedetailsSalariedTextBox.Text = dsQuestions.Tables(0).Rows(0)("Salaried")
            incomedetailsbusinessTextBox.Text = dsQuestions.Tables(0).Rows(0)("Business")
            incomedetailsagricultureTextBox.Text = dsQuestions.Tables(0).Rows(0)("Agriculture")
            incomedetailsothersTextBox.Text = dsQuestions.Tables(0).Rows(0)("OthersIncome")
            incomedetailstotalTextBox.Text = dsQuestions.Tables(0).Rows(0)("TotalIncome")
            incomeproofComboBox.SelectedIndex = Common.GetComboText(dsQuestions.Tables(0).Rows(0)("IncomeProofVerified"), incomeproofComboBox)
            incomeproofothersTextBox.Text = dsQuestions.Tables(0).Rows(0)("OthersProofDescription")
            personaldetailshouseComboBox.SelectedIndex = Common.GetComboText(dsQuestions.Tables(0).Rows(0)("PersonalAssetHouse"), personaldetailshouseComboBox)
            personaldetailsvehicleComboBox.SelectedIndex = Common.GetComboText(dsQuestions.Tables(0).Rows(0)("PersonalAssetVehicle"), personaldetailsvehicleComboBox)
            ' Setting Checked raises the matching CheckedChanged handler, so the detail box for a
            ' stored True value becomes visible.
            physicalhandicapCheckBox.Checked = dsQuestions.Tables(0).Rows(0)("Physicalhandicap")
            physicalhandicapTextBox.Text = dsQuestions.Tables(0).Rows(0)("PhysicalhandicapLifedetails")
            mentalCheckBox.Checked = dsQuestions.Tables(0).Rows(0)("MentalRetardation")
            mentalTextBox.Text = dsQuestions.Tables(0).Rows(0)("MentalRetardationLifeDetails")
            historyCheckBox.Checked = dsQuestions.Tables(0).Rows(0)("HistoryIllness")
            historyTextBox.Text = dsQuestions.Tables(0).Rows(0)("HistoryIllnessLifeDetails")
            medicalCheckBox.Checked = dsQuestions.Tables(0).Rows(0)("MedicalInvestigation")
            medicalTextBox.Text = dsQuestions.Tables(0).Rows(0)("MedicalInvestigationLifeDetails")
            anyotherriskTextBox.Text = dsQuestions.Tables(0).Rows(0)("AnyOtherRisk")
            otherremarksTextBox.Text = dsQuestions.Tables(0).Rows(0)("OtherRemarks")
            NotApplicableCheckBox.Checked = dsQuestions.Tables(0).Rows(0)("NotApplicable")
        Else
            ' New record: each combo starts at index 0. ValidateInputs rejects any combo whose
            ' text or value is still "Please Select ...".
            ApplicationNumberExit = False
            natureofproposalComboBox.SelectedIndex = 0
            howlonglivestobeinsuredinYearsComboBox.SelectedIndex = 0
            howlonglivestobeinsuredinMonthesComboBox.SelectedIndex = 0
            incomeproofComboBox.SelectedIndex = 0
            personaldetailshouseComboBox.SelectedIndex = 0
            personaldetailsvehicleComboBox.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the input is invalid and False when it passes. Checks run in a fixed order
    ''' and stop at the first failure, which shows a message and focuses that control.
    ''' </summary>
    Private Function ValidateInputs() As Boolean
        If natureofproposalComboBox.SelectedValue = "Please Select ..." Or natureofproposalComboBox.Text = "Please Select ..." Then
            MessageBox.Show("Please Select a Nature of Proposal", "Login Assistant", MessageBoxButtons.OK)
            natureofproposalComboBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf purposeofinsuranceTextBox.Text = "" Then
            MessageBox.Show("Please Enter Purpose of Insurance", "Login Assistant", MessageBoxButtons.OK)
            purposeofinsuranceTextBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf natureofworkTextBox.Text = "" Then
            MessageBox.Show("Please Enter Nature of Work", "Login Assistant", MessageBoxButtons.OK)
            natureofworkTextBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf livestobeinsuredTextBox.Text = "" Then
            MessageBox.Show("Please Enter : How do you know the lives to be insured / proposer?", "Login Assistant", MessageBoxButtons.OK)
            livestobeinsuredTextBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf howlonglivestobeinsuredinYearsComboBox.SelectedValue = "Please Select ..." Or howlonglivestobeinsuredinYearsComboBox.Text = "Please Select ..." Then
            MessageBox.Show("Please Select", "Login Assistant", MessageBoxButtons.OK)
            howlonglivestobeinsuredinYearsComboBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf howlonglivestobeinsuredinMonthesComboBox.SelectedValue = "Please Select ..." Or howlonglivestobeinsuredinMonthesComboBox.Text = "Please Select ..." Then
            MessageBox.Show("Please Select", "Login Assistant", MessageBoxButtons.OK)
            howlonglivestobeinsuredinMonthesComboBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf livestobeinsuredreleatedtoyouRadioButtonYes.Checked = True And livestobeinsuredreleatedtoyouYesTextBox.Text = "" Then
            MessageBox.Show("Please Enter for Point No 6", "Login Assistant", MessageBoxButtons.OK)
            livestobeinsuredreleatedtoyouYesTextBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf incomeproofComboBox.SelectedValue = "Please Select ..." Or incomeproofComboBox.Text = "Please Select ..." Then
            MessageBox.Show("Please Select", "Login Assistant", MessageBoxButtons.OK)
            incomeproofComboBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf incomeproofComboBox.Text = "Others" And incomeproofothersTextBox.Text = "" Then
            MessageBox.Show("Please Enter", "Login Assistant", MessageBoxButtons.OK)
            incomeproofothersTextBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf personaldetailshouseComboBox.SelectedValue = "Please Select ..." Or personaldetailshouseComboBox.Text = "Please Select ..." Then
            MessageBox.Show("Please Select", "Login Assistant", MessageBoxButtons.OK)
            personaldetailshouseComboBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf personaldetailsvehicleComboBox.SelectedValue = "Please Select ..." Or personaldetailsvehicleComboBox.Text = "Please Select ..." Then
            MessageBox.Show("Please Select", "Login Assistant", MessageBoxButtons.OK)
            personaldetailsvehicleComboBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf anyotherriskTextBox.Text = "" Then
            MessageBox.Show("Please enter any other risk", "Login Assistant", MessageBoxButtons.OK)
            anyotherriskTextBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf otherremarksTextBox.Text = "" Then
            MessageBox.Show("Please enter other remarks", "Login Assistant", MessageBoxButtons.OK)
            otherremarksTextBox.Focus()
            ValidateInputs = True
            Exit Function
        ElseIf NotApplicableCheckBox.Checked Then
            ' A ticked NotApplicable box is rejected if any of the four health boxes is also
            ' ticked; with NotApplicable clear, no health combination is checked.
            If physicalhandicapCheckBox.Checked Or mentalCheckBox.Checked Or historyCheckBox.Checked Or medicalCheckBox.Checked Then
                MessageBox.Show("Please select proper options for Question 9", "Login Assistant", MessageBoxButtons.OK)
                NotApplicableCheckBox.Focus()
                ValidateInputs = True
                Exit Function
            End If
        End If
        ' Reached only when every check above has passed.
        ValidateInputs = False
    End Function
    Private Sub submitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles submitButton.Click
        ' The array has two elements. The second is filled only when an existing row is replaced.
        Dim strSQL(1) As String
        ' A True result means validation failed and the user has already been shown a message, so
        ' nothing is written.
        If ValidateInputs() Then
            Exit Sub
        End If
        ' The insert names no columns, so the values must appear in the table's column order. Text
        ' fields are quoted through SqlText, while the year and month combo texts are placed
        ' unquoted as numbers.
        strSQL(0) = "insert into PQS_MA values('" & SqlText(AppNo) & "','" & natureofproposalComboBox.Text & "','" & SqlText(purposeofinsuranceTextBox.Text) & "','" & SqlText(natureofworkTextBox.Text) & "','"
        strSQL(0) = strSQL(0) & SqlText(livestobeinsuredTextBox.Text) & "'," & howlonglivestobeinsuredinYearsComboBox.Text & "," & howlonglivestobeinsuredinMonthesComboBox.Text & ","
        ' IIf yields a Boolean, which becomes "True" or "False" when concatenated into the SQL
        ' text.
        strSQL(0) = strSQL(0) & IIf(livestobeinsuredreleatedtoyouRadioButtonYes.Checked, True, False) & ",'" & SqlText(livestobeinsuredreleatedtoyouYesTextBox.Text) & "',"
        ' These income values go through SqlNumber, so non-integer text throws here before any SQL
        ' runs.
        strSQL(0) = strSQL(0) & SqlNumber(incomedetailsbusinessTextBox.Text) & "," & SqlNumber(incomedetailsagricultureTextBox.Text) & "," & SqlNumber(incomedetailsothersTextBox.Text) & "," & SqlNumber(incomedetailstotalTextBox.Text) & ",'"
        strSQL(0) = strSQL(0) & incomeproofComboBox.Text & "','" & SqlText(incomeproofothersTextBox.Text) & "','" & personaldetailshouseComboBox.Text & "','" & personaldetailsvehicleComboBox.Text & "',"
        strSQL(0) = strSQL(0) & IIf(physicalhandicapCheckBox.Checked, True, False) & ",'" & SqlText(physicalhandicapTextBox.Text) & "',"
        strSQL(0) = strSQL(0) & IIf(mentalCheckBox.Checked, True, False) & ",'" & SqlText(mentalTextBox.Text) & "',"
        strSQL(0) = strSQL(0) & IIf(historyCheckBox.Checked, True, False) & ",'" & SqlText(historyTextBox.Text) & "',"
        strSQL(0) = strSQL(0) & IIf(medicalCheckBox.Checked, True, False) & ",'" & SqlText(medicalTextBox.Text) & "','"
        ' The salaried income is written here as a quoted text value, between the other-risk and
        ' remarks columns, matching the column order the statement assumes.
        strSQL(0) = strSQL(0) & SqlText(anyotherriskTextBox.Text) & "','" & SqlText(incomedetailsSalariedTextBox.Text) & "','" & SqlText(otherremarksTextBox.Text) & "'," & IIf(NotApplicableCheckBox.Checked, True, False) & ")"
        ' For an existing record the insert moves to the second slot and a delete of the old row
        ' takes the first, so the delete runs before the insert. For a new record only strSQL(0)
        ' is set.
        If ApplicationNumberExit Then
            strSQL(1) = strSQL(0)
            strSQL(0) = "Delete from PQS_MA where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If
        ' The whole array is handed to DBSQL.ExecuteNonSql in one call.
        objDB.ExecuteNonSql(strSQL)
        ' Yes tells the caller the answers were saved and closes the dialog.
        Me.DialogResult = DialogResult.Yes

    End Sub
End Class
