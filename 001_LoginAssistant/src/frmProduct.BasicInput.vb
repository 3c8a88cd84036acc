' Personal-detail entry for the product form: name fields are filtered as they are typed and
' checked when they lose focus, the birth date is checked against the real length of its month,
' and the add-product button follows the product selection. SetDefault fills the year list and
' applies defaults keyed on strFirstProductName and on the shared default fields.
' ValidateBasicInput can then check the entries in a fixed order. Drop-downs are filled by running
' SQL against PayMode, Proofs and ECS tables. Controls found through getObject are reached by late
' binding, and notifications are forwarded only when the cmbIsIcareii choice contains "yes".
#Region "Options and Imports"

Option Explicit On 

Imports System
Imports System.Data
Imports System.Math
Imports LoginAssistant.Common
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports LoginAssistant.AgentDetail
Imports System.Windows.Forms.DialogResult
Imports Microsoft.VisualBasic.FirstDayOfWeek
Imports LoginAssistant.CustomerPaymentDetails
Imports Microsoft.Office.Interop.Excel

#End Region

Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form

    Public LTP As Object
    Public PIN As Object

#Region "Variables"

    'For Default Setting

#End Region

#Region "Basic Input - Personal Details"

    ''' <summary>
    ''' Runs after a name box passes validation, and is shared by first and last name; sender is
    ''' used late-bound, so any control with Text and Focus works here.
    ''' </summary>
    Private Sub txtName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDFirstName.Validated, txtPDLastName.Validated
        '    Purpose:    Check The Name Field As Alaphabet ,tab or Space
        Dim validationString As String
        Dim i1 As Integer
        Dim i As Integer
        ' Leading blanks are removed first, so a name made only of spaces becomes empty and is
        ' accepted by the early exit below.
        sender.text = LTrim(sender.text)
        ' Any character found in this set rejects the name: digits and punctuation, with the
        ' double quote added twice through Chr(34). Letters, spaces, tabs and characters outside
        ' the set, such as accented letters, pass.
        validationString = "0123456789.'~`!@#$%^&*()_+-={}[]:;'<>?|,./\" & Chr(34) & Chr(34)
        If sender.Text.Length < 1 Then Exit Sub
        For i = 0 To sender.Text.Length - 1
            ' IndexOf on a one-character string gives -1 when the character is not in the set, so
            ' any result of 0 or more is a forbidden character.
            i1 = validationString.IndexOf(sender.Text.Substring(i, 1))
            If i1 >= 0 Then
                MessageBox.Show("Name Can contain [a-z],[A-Z] and white space", "Validation", MessageBoxButtons.OK)
                ' Focus goes back to the box and the scan stops, so only one message appears
                ' however many bad characters there are.
                sender.focus()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub Name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPDFirstName.KeyPress, txtPDLastName.KeyPress
        '    Purpose :   Restrict Alphbate Key only.
        Dim i As Integer
        i = Asc(e.KeyChar)
        ' Setting Handled to True stops the text box from taking the key, so onlystring decides
        ' from the character code whether the keystroke is dropped.
        e.Handled = onlystring(i)
    End Sub

#End Region


#Region "Basic Input - Product Details"

    Private Sub cmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectedIndexChanged
        '   Purpose:     TO Enable btnaddproduct when Combo click
        If cmbProduct.SelectedIndex <> -1 Then
            If btnAddProduct.Enabled = False Then
                btnAddProduct.Enabled = True
            End If
        ElseIf cmbProduct.SelectedIndex = -1 Then
            If btnAddProduct.Enabled = True Then
                btnAddProduct.Enabled = False
            End If
        End If
    End Sub

#End Region

#Region "Basci Inpu Users functions"

    'To check DOB is valid or not
    Private Function CheckDOB() As Boolean
        Dim iTotalDay As Integer
        CheckDOB = True
        ' DaysInMonth accounts for leap years: in a non-leap year February gives 28, so a selected
        ' day of 29 fails. Integer.Parse throws if any of the three combos is empty or not
        ' numeric.
        iTotalDay = System.DateTime.DaysInMonth(Integer.Parse(cmbPDYear.Text), Integer.Parse(cmbPDMonth.Text))
        'its this check will run becuse validation for sameday will be  there
        'so month in feb.because of leap year iTotalDay handle it
        If Integer.Parse(cmbPDDay.Text) > iTotalDay Then
            ' Returns False on the first bad day. Otherwise the True set above stands.
            MessageBox.Show("Date of Birth is Invalid", "Login Assistant")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when a check fails, after showing a message and focusing the offending control,
    ''' and False only when every check passes. Checks run in order and stop at the first failure.
    ''' </summary>
    Public Function ValidateBasicInput() As Boolean
        'purpose    :   to Check The Basic Data This Is Mendatory For Further Processing
        If txtPDFirstName.Text.Trim = "" Then
            MessageBox.Show("Please Enter a First Name", "Validation", MessageBoxButtons.OK)
            txtPDFirstName.Focus()
            Return True
        End If
        ' An empty age box is reported as a bad birth date, because the age text is filled only
        ' when a date could be parsed, as in SetDefault.
        If txtPDCurrentAge.Text.Trim = "" Then
            MessageBox.Show("Invalid Birth Date", "Validation", MessageBoxButtons.OK)
            cmbPDDay.Focus()
            Return True
        End If
        If cmbPDGender.SelectedIndex = -1 Then
            MessageBox.Show("Please Select a Gender", "Validation", MessageBoxButtons.OK)
            cmbPDGender.Focus()
            Return True
        End If
        If cmbPDAgeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select a Age Proof", "Validation", MessageBoxButtons.OK)
            cmbPDAgeProof.Focus()
            Return True
        End If
        If cmbPDMaritalStatus.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Marital status of the applicant", "Validation", MessageBoxButtons.OK)
            cmbPDMaritalStatus.Focus()
            Return True
        End If
        'Check valid day against present month it would work for feb.even if it is invalid in leap year
        If System.DateTime.DaysInMonth(Integer.Parse(cmbPDYear.Text), Integer.Parse(cmbPDMonth.Text)) < Integer.Parse(cmbPDDay.Text) Then
            MessageBox.Show("In Date of Birth, The Day is not present on this month Please Select Another Day", "Validation", MessageBoxButtons.OK)
            cmbPDDay.Focus()
            Return True
        End If
        Return False
    End Function

    'To Focus Product of Combo 
    Public Sub ComboShowPopUpFocus()
        cmbProduct.Focus()
    End Sub

    ''' <summary>
    ''' Totals the ABP column of the Combo table and returns it through the DBSQL helper. CLng
    ''' rounds any fraction to the nearest whole number, with halves going to the even one.
    ''' </summary>
    Private Function SumOfProducts() As Long
        '   PUrpose : To Calculate Sum Of Base Sums Of Comboed Product
        Dim strSQL As String
        Dim obj As New LAProducts.DBSQL
        strSQL = "SELECT sum(ABP)FROM Combo;"
        SumOfProducts = CLng(obj.ExecuteSQLQuery(strSQL, LAProducts.DBSQL.ReturnType.AgentName))
        obj = Nothing
    End Function

    ''' <summary>
    ''' Builds the birth-year list, applies per-product visibility and birth-date defaults, then
    ''' overwrites most of them from the shared default fields. Any exception ends the routine
    ''' silently, skipping the remaining steps and leaving blnLoadDateFirstTime unset.
    ''' </summary>
    Public Sub SetDefault()
        '   Purpose :   To Set Default Values of Personal Details as per the First Product
        Dim i As Integer
        Try
            txtPDFirstName.Text = "SAMPLE"
            cmbPDYear.Items.Clear()
            ' Years run from the current year down 100 years, 101 entries in all, so SelectedIndex
            ' n means the current year minus n; index 36 below selects the year 36 years ago.
            For i = System.DateTime.Today.Year To System.DateTime.Today.Year - 100 Step -1
                cmbPDYear.Items.Add(i)
            Next
            chkPDServiceTax.Visible = True
            If strFirstProductName = "LifeLink Pension SP" Then cmbPDYear.SelectedIndex = 36
            If strFirstProductName = "Retirement Income Solution" Then cmbPDYear.SelectedIndex = 31

            ' Products in this group and in the next one keep service tax visible and hide the NRI
            ' combo and its label.
            If strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "LifeLink Pension SP" Or
                strFirstProductName = "Life Time Premier" Or strFirstProductName = "Life Stage Pension Advantage" Or
                strFirstProductName = "Elite Pension II" Or strFirstProductName = "Assure Pension" Or
                strFirstProductName = "Premier Wealth" Or strFirstProductName = "Ace" Or
                strFirstProductName = "SmartKid Assure" Or strFirstProductName = "Assure Wealth" Or
                strFirstProductName = "Assure Wealth Plus" Or strFirstProductName = "Assure Wealth Super" Or
                strFirstProductName = "SmartKid Maxima" Or strFirstProductName = "LifeStage Wealth" Or
                strFirstProductName = "LifeTime Maxima" Or strFirstProductName = "LifeTime Pension Maxima" Or
                strFirstProductName = "Whole Life" Then
                chkPDServiceTax.Visible = True
                cmbPDNRI.Visible = False
                lblPDAnri.Visible = False
            End If

            If strFirstProductName = "Pinnacle Super" Or strFirstProductName = "LifeStage WealthII" Or
                strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "Life Time Premier" Or
                strFirstProductName = "SmartKid Premier" Or strFirstProductName = "Elite Life II" Or
                strFirstProductName = "Elite Wealth II" Or strFirstProductName = "Wealth Builder II" Or
                strFirstProductName = "Smart Life" Or strFirstProductName = "Shubh Retirement" Then
                chkPDServiceTax.Visible = True
                cmbPDNRI.Visible = False
                lblPDAnri.Visible = False
            End If

            ' Products in this group default the birth date to the first day and month entries of
            ' the year 35 years back. Some appear again below, and a later block wins: one name
            ' here is reset to index 45 further down.
            If strFirstProductName = "ForeverLife RP" Or strFirstProductName = "Immediate Annuity" Or
                strFirstProductName = "LifeGuard" Or strFirstProductName = "PureProtect" Or
                strFirstProductName = "Save N Protect" Or strFirstProductName = "Save N Protect Mass" Or
                strFirstProductName = "SmartKid Regular Premium" Or strFirstProductName = "Cash Bak" Or
                strFirstProductName = "Whole Life" Or strFirstProductName = "Future Secure" Or
                strFirstProductName = "Guaranteed Savings Insurance Plan" Or strFirstProductName = "iAssure Single Premium" Or
                strFirstProductName = "Cash Advantage" Or strFirstProductName = "HomeProtect" Or
                strFirstProductName = "LoanProtect" Or strFirstProductName = "Savings Suraksha" Or
                strFirstProductName = "Elite Retirement Solution II" Or strFirstProductName = "Retirement Income Solution IV" Or
                strFirstProductName = "Cash Rich Wealth Solution" Or strFirstProductName = "Systematic Retirement Solution II" Or
                strFirstProductName = "Tax Free Income Solution" Or strFirstProductName = "Family Income Solution Aggressive" Or
                strFirstProductName = "Family Income Solution Conservative" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 35
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            ElseIf strFirstProductName = "Money Back Solution" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 35
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            End If

            ' These three products default to the year 20 years back.
            If strFirstProductName = "Wealth Protection Solution Aggressive" Or
                strFirstProductName = "Wealth Protection Solution Conservative" Or
                strFirstProductName = "Wealth Protection Solution Moderate" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 20
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            End If

            If strFirstProductName = "Immediate Annuity" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 45
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            End If

            If strFirstProductName = "Family Income Solution Moderate" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 35
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            ElseIf strFirstProductName = "Smart Life" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 20
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            ElseIf strFirstProductName = "Assured Savings Insurance Plan" Then
                chkPDServiceTax.Visible = True
            End If

            ' For the listed products the combo controls (combo button, add-product button and
            ' product list) are hidden, and for all others they are shown. Lines further down
            ' overwrite this from isBtnComboVisible and related fields.
            If strFirstProductName = "Retirement Income Solution" Or strFirstProductName = "Crorepati Solution" Or
                strFirstProductName = "Retirement Income Solution II" Or strFirstProductName = "Retirement Benefit Solution" Or
                strFirstProductName = "Systematic Retirement Solution" Or strFirstProductName = "Systematic Income Solution" Or
                strFirstProductName = "Lakhpati Solution" Or strFirstProductName = "Elite Retirement Solution" Or
                strFirstProductName = "Shubh Vivah Solution" Or strFirstProductName = "Premium Guarantee Retirement Solution" Then
                btnCombo.Visible = False
                btnAddProduct.Visible = False
                cmbProduct.Visible = False
            Else
                btnCombo.Visible = True
                btnAddProduct.Visible = True
                cmbProduct.Visible = True
            End If

            ' Each combo is set to its first entry first, then replaced by the shared defaults
            ' right after. The stored indexes must be valid for each list, or the exception ends
            ' the routine.
            cmbPDGender.SelectedIndex = 0
            cmbPDMaritalStatus.SelectedIndex = 0
            cmbPDAgeProof.SelectedIndex = 0

            ' The shared default fields are applied last, so the name, gender, marital status, age
            ' proof and all visibility settings end up as they hold, whatever the product blocks
            ' above chose.
            txtPDFirstName.Text = defaultFName
            txtPDLastName.Text = defaultLName
            cmbPDGender.SelectedIndex = defaultGender
            cmbPDMaritalStatus.SelectedIndex = defaultMaritalStatus
            cmbPDAgeProof.SelectedIndex = defaultAgeProof
            btnCombo.Visible = isBtnComboVisible
            btnAddProduct.Visible = isBtnAddProdVisible
            cmbProduct.Visible = isCmbProdVisible
            chkPDServiceTax.Visible = isServiceTaxVisible
            ' The stored birth date replaces the product default only when isAgeSet is True.
            ' Otherwise the date chosen above stays.
            If isAgeSet Then
                cmbPDYear.SelectedIndex = defaultDOBYear
                cmbPDDay.SelectedIndex = defaultDOBDay
                cmbPDMonth.SelectedIndex = defaultDOBMonth
            End If
            cmbPDNRI.Visible = isNriVisible
            lblPDAnri.Visible = isNriVisible

            ' The date is built as month/day/year text and parsed with the invariant culture,
            ' which reads it in that order. For example, month 1, day 1 and the year 35 years back
            ' give the age passed on to ageCalculation_IA.
            txtPDCurrentAge.Text = ageCalculation_IA(System.DateTime.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
            blnLoadDateFirstTime = True
        Catch ex As Exception
        End Try
    End Sub


#End Region

#Region "Key Events"

    ''' <summary>
    ''' Walks every control on the form, looks each one up by name through getObject, and sets
    ''' LoadEXE late-bound on each object found. Names that return Nothing are skipped.
    ''' </summary>
    Private Sub SetLoadComplete(ByVal bool As Boolean)
        Dim objDummy As Object = New Object
        Dim i As Integer

        For i = 0 To Me.Controls.Count - 1
            objDummy = getObject(Me.Controls(i).Name, "", "")
            If objDummy Is Nothing Then
            Else
                objDummy.LoadEXE = bool
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same walk as SetLoadComplete, but calls PopulateUpfront on each object that getObject
    ''' returns.
    ''' </summary>
    Private Sub CallUpfront()
        Dim objDummy As Object = New Object
        Dim i As Integer

        For i = 0 To Me.Controls.Count - 1
            objDummy = getObject(Me.Controls(i).Name, "", "")
            If objDummy Is Nothing Then
            Else
                objDummy.PopulateUpfront()
            End If
        Next

    End Sub

    Private Sub frmProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyValue = Keys.Escape Then
            ' The base product's payment mode is cleared before closing, so pressing Escape leaves
            ' no mode behind.
            objFirstProduct.BaseProdPaymentMode = ""
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets age proof to its first entry, then enables or disables the combo. The Function
    ''' declares no return value, so it gives Nothing.
    ''' </summary>
    Public Function DisableAgeProof(ByVal bool As Boolean)
        cmbPDAgeProof.SelectedIndex = 0
        cmbPDAgeProof.Enabled = bool
    End Function

#End Region

#Region "NRI LTP ICII"

    ''' <summary>
    ''' Returns icare2A when a control name is set and the cmbIsIcareii text contains "yes" in any
    ''' case. Otherwise it looks the name up through getObject.
    ''' </summary>
    Private Function assignObjectFromControl(Optional ByRef prodName As String = "") As Object
        Dim obj As Object = New Object
        Dim i As Integer
        Try
            If lblUserControlName.Text <> "" And cmbIsIcareii.Text.ToLower.Contains("yes") = True Then
                Return icare2A
            Else
                ' Each pass asks for the same name, so the loop ends at the first pass that yields
                ' an object, or after Controls.Count passes. With no controls the plain New Object
                ' above is returned.
                For i = 0 To Me.Controls.Count - 1
                    obj = getObject(lblUserControlName.Text, "", "")
                    If Not obj Is Nothing Then
                        Exit For
                    End If
                Next
            End If
            Return obj
        Catch ex As Exception
            ' After the message the function ends without a Return, so the caller gets Nothing.
            MessageBox.Show(ex.Message)
        End Try
    End Function

#End Region


#Region " [PARAM VALUE NOTIFY]"
    ''' <summary>
    ''' Chooses a query from DDName, runs it, and replaces the items of DD with the first column of
    ''' the result.
    ''' </summary>
    Protected Sub PopulatePayModeRP(ByRef DD As ComboBox, DDName As DropDownName, Optional ByVal blnExcute As Boolean = True)
        '   Purpose :   To Populate PayMode of products 
        Dim strSQL As String
        Dim objSQL As New DBSQL
        Dim tmpDataSet As DataSet
        Dim i As Integer

        If DDName = DropDownName.PayModeRP Then
            ' blnExcute matters only for the RP mode: True limits the list to Yearly and
            ' Monthly-ECS, and False returns every RP mode.
            If blnExcute Then
                strSQL = "select Modes from PayMode where Type='RP' and Modes in ('Yearly','Monthly-ECS') "
            Else
                strSQL = "select Modes from PayMode where Type='RP' "
            End If
        ElseIf DDName = DropDownName.PayModeFPD Then
            strSQL = "select Modes from PayMode where Type='FPD'"
        ElseIf DDName = DropDownName.PayModeLGSP Then
            strSQL = "select Modes from PayMode where Type='LGSP'"
        ElseIf DDName = DropDownName.PayModePIN Then
            strSQL = "select Modes from PayMode where Type='PIN'"
        ElseIf DDName = DropDownName.Health Then
            strSQL = "select Modes from PayMode where Type='Health'"
        ElseIf DDName = DropDownName.ECS Then
            strSQL = "Select ECSCity from ECS Order by ECSCity"
        ElseIf DDName = DropDownName.IncomeProof Then
            ' The Proofs queries select Description and Codes, but only column 0 is added below,
            ' so the list shows descriptions and the codes are not kept.
            strSQL = "Select Description,Codes from Proofs where Type='INCOME' ORDER BY Description"
        ElseIf DDName = DropDownName.IdentityProof Then
            strSQL = "Select Description,Codes from Proofs where Type='IDENTITY' ORDER BY Description"
        ElseIf DDName = DropDownName.IdentityProofOnlyPAN Then
            strSQL = "Select Description,Codes from Proofs where Type='IDENTITY' and Codes = 'PAN' ORDER BY Description"
        ElseIf DDName = DropDownName.AddressProof Then
            strSQL = "Select Description,Codes from Proofs where Type='ADDRESS' ORDER BY Description"
        ElseIf DDName = DropDownName.PayModeOnlyYrly Then
            strSQL = "select Modes from PayMode where Type='LTP' "
        ElseIf DDName = DropDownName.PayModeWLGSIP Then
            strSQL = "select Modes from PayMode where Type='WLGSIP' "
        ElseIf DDName = DropDownName.PayModeCAB Then
            strSQL = "select Modes from PayMode where Type='CAB' "
        ElseIf DDName = DropDownName.PayModeBluechip Then
            strSQL = "select Modes from PayMode where Type='BLUECHIP' "
        End If
        tmpDataSet = CType(objSQL.ExecuteSQLQuery(strSQL, DBSQL.ReturnType.DataSet), DataSet)
        ' Items are cleared only after the query returns, so a failed query leaves the old entries
        ' in place.
        DD.Items.Clear()
        For i = 0 To tmpDataSet.Tables(0).Rows.Count - 1
            DD.Items.Add(tmpDataSet.Tables(0).Rows(i).Item(0).ToString)
        Next
        objSQL = Nothing
    End Sub

    ''' <summary>
    ''' Forwards the selection, its type and the total premium through SetParameterValueNotify, only
    ''' while the cmbIsIcareii text contains "yes". Otherwise the change is dropped.
    ''' </summary>
    Private Sub UserControl_SelectedIndexChanged(ByVal str As String, ByVal strType As String, ByVal totalPrem As Integer)
        ' Purpose     : if IciiCA chk box is checked and usercontrol value sets then Notify value to form 
        If cmbIsIcareii.Text.ToLower.Contains("yes") = True Then

            SetParameterValueNotify.Invoke(str, strType, totalPrem)
        End If

    End Sub

#End Region


End Class
