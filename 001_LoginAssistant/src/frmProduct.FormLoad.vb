' Sets up the product form when it loads: it fills and locks the fixed dropdowns, puts an expiry
' date read through EBIParameters in the title bar, opens the Jet connection held in cn, and then
' fills the personal-details controls according to Me.Tag. With "Edit" it restores the stored
' date, recomputes the age and replays the change handlers before LoadDataAgain runs. With "New"
' it builds the year list, picks per-product dates and visibility, applies the stored default
' values and flags, and calls UpdateProductList. SetLoadComplete is False for the whole sequence
' and True only just before CallUpfront runs.
Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form

    Private Sub frmProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.gbIsIcareII.Visible = False
        Me.lblIcareIIAppNo.Visible = False
        Me.txtIcareIIAppNo.Visible = False
        Me.cmbIsIcareii.SelectedIndex = 0
        ' The integer 0 is converted to the string "0", so the first-premium box starts at zero
        ' before it is disabled further down.
        Me.txtLACollectedFirstPremium.Text = 0
        SetDefault()
        ' Each of the four fixed dropdowns is filled from its DropDownName list before any index
        ' is selected, because SelectedIndex needs the items to exist.
        Me.PopulatePayModeRP(Me.cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Me.PopulatePayModeRP(Me.cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Me.PopulatePayModeRP(Me.cmbLAAddressProof, DropDownName.AddressProof, True)
        Me.PopulatePayModeRP(Me.cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' These fixed picks rely on the order and count of items that PopulatePayModeRP adds; if a
        ' list becomes shorter, the larger indexes throw ArgumentOutOfRangeException.
        Me.cmbLAPayModeFPD.SelectedIndex = 0
        Me.cmbLAIncomeProof.SelectedIndex = 9
        Me.cmbLAAddressProof.SelectedIndex = 12
        Me.cmbLAIdentityProof.SelectedIndex = 15

        ' The proof, code and premium controls are locked so the values chosen above stay fixed on
        ' this form.
        Me.cmbLAAddressProof.Enabled = False
        Me.cmbLAIdentityProof.Enabled = False
        Me.cmbLAIncomeProof.Enabled = False
        Me.chkLAEBIProofProvided.Enabled = False
        Me.txtLAMICRCode.Enabled = False
        Me.txtLAPinCode.Enabled = False
        Me.chkLAHtWt.Enabled = False
        Me.chkLANomProposerAppointee.Enabled = False
        Me.cmbLAPayModeFPD.Enabled = False
        Me.ChkPan.Enabled = False
        Me.chkFrm60.Enabled = False
        Me.ChkNRI.Enabled = False
        Me.txtLACollectedFirstPremium.Enabled = False
        ' The state and city combos are hidden, but fillState below still fills them so they are
        ' ready if they are shown later.
        Me.cmbState.Visible = False
        Me.cmbCity.Visible = False
        Me.lblState.Visible = False
        Me.lblCity.Visible = False
        fillState()
        ' v is typed As Object, so getValueForDate and Class_Terminate_Renamed are resolved at run
        ' time by late binding.
        Dim v As Object = New LAProducts.EBIParameters
        Me.Text = "Login Assistant (Version will expire on " + v.getValueForDate("ValidDate", 0).ToLongDateString + " )"
        ' The reader holds binary.dat open until it is terminated.
        v.Class_Terminate_Renamed()
        v = Nothing
        ' The flag stays False through all setup below and is set True only after both branches
        ' finish.
        SetLoadComplete(False)

        ' cn is opened here and left open for other methods to use; if the path from getDbPath
        ' cannot be opened, Open throws and the rest of Load does not run.
        strDatabasepath = LAProducts.dbUtility.getDbPath
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabasepath & ";Persist Security Info=False"
        cn.Open()
        ' The sequence number, tab index and previous product name are reset so each load starts
        ' counting from 1 with no earlier product.
        intSequenceNumber = 1
        intTabIndex = 1
        strPreviousProductName = ""

        Dim i As Integer
        ' Tag must be set before the form is shown: a Nothing Tag throws here, and any value other
        ' than "Edit" or "New" skips both branches and runs only the common setup.
        If Me.Tag.ToString = "Edit" Then
            Dim strYear As String
            strYear = cmbPDYear.Text
            ' Years run from the current year down 100 years, so index n means current year minus
            ' n, and index 0 is this year.
            For i = DateTime.Today.Year To DateTime.Today.Year - 100 Step -1
                cmbPDYear.Items.Add(i)
            Next
            ' Day and month are selected before the year. The age below is parsed from the
            ' combined text of all three.
            ' As in a new load, the date reaches the products only with the handler calls below,
            ' after their gender and the other details.
            blnLoadDateFirstTime = False
            ' Each part of the date is selected at the index that GetComboText returns for the
            ' value saved in that combo's Tag.
            cmbPDDay.SelectedIndex = GetComboText(cmbPDDay.Tag.ToString, cmbPDDay)
            cmbPDMonth.SelectedIndex = GetComboText(cmbPDMonth.Tag.ToString, cmbPDMonth)
            cmbPDYear.SelectedIndex = GetComboText(cmbPDYear.Tag.ToString, cmbPDYear)
            ' The invariant culture reads the text as month/day/year, so all three combos need a
            ' selection; empty text makes Parse throw a FormatException.
            txtPDCurrentAge.Text = ageCalculation(DateTime.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            cmbPDGender.SelectedIndex = GetComboText(cmbPDGender.Text, cmbPDGender)
            cmbPDMaritalStatus.SelectedIndex = GetComboText(cmbPDMaritalStatus.Text, cmbPDMaritalStatus)
            cmbPDAgeProof.SelectedIndex = GetComboText(cmbPDAgeProof.Text, cmbPDAgeProof)
            ' These visibility blocks only ever set controls to visible or hidden, never back, so
            ' a name that appears in several lists gets the combined result.
            If strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "Life Time Premier" Or strFirstProductName = "LifeTime Pension Maxima" Or strFirstProductName = "LT Pension Maxima" Or strFirstProductName = "SmartKid Maxima" Or strFirstProductName = "LifeTime Maxima" Or strFirstProductName = "Whole Life" Then
                chkPDServiceTax.Visible = True
                cmbPDNRI.Visible = False
                lblPDAnri.Visible = False
            End If
            blnLoadDateFirstTime = True
            If strFirstProductName = "ForeverLife RP" Or strFirstProductName = "Immediate Annuity" Or strFirstProductName = "LifeGuard" Or strFirstProductName = "PureProtect" Or strFirstProductName = "Save N Protect" Or strFirstProductName = "Save N Protect Mass" Or strFirstProductName = "SmartKid Regular Premium" Or strFirstProductName = "Cash Bak" Or strFirstProductName = "Whole Life" Or strFirstProductName = "Future Secure" Or strFirstProductName = "Guaranteed Savings Insurance Plan" Or strFirstProductName = "iAssure Single Premium" Or strFirstProductName = "Cash Advantage" Or strFirstProductName = "HomeProtect" Or strFirstProductName = "LoanProtect" Or strFirstProductName = "Savings Suraksha" Then
                chkPDServiceTax.Visible = True
            End If
            If strFirstProductName = "Pinnacle Super" Or strFirstProductName = "LifeStage WealthII" Or strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "Life Time Premier" Or strFirstProductName = "SmartKid Premier" Or strFirstProductName = "Elite Life II" Or strFirstProductName = "Elite Wealth II" Or strFirstProductName = "Wealth Builder II" Or strFirstProductName = "Smart Life" Or strFirstProductName = "Shubh Retirement" Or strFirstProductName = "Family Income Solution Aggressive" Or strFirstProductName = "Family Income Solution Conservative" Or strFirstProductName = "Family Income Solution Moderate" Then
                chkPDServiceTax.Visible = True
            End If
            ' The handlers are called directly with Load's sender and e, so they run even when a
            ' selection did not change and no event fired.
            txtPDFirstName_TextChanged(sender, e)
            txtPDLastName_TextChanged(sender, e)
            cmbPDGender_SelectedIndexChanged(sender, e)
            cmbPDAgeProof_SelectedIndexChanged(sender, e)
            cmbPDMaritalStatus_SelectedIndexChanged(sender, e)
            chkPDStaff_CheckedChanged(sender, e)
            txtPDCurrentAge_TextChanged(sender, e)
            chkPDServiceTax_CheckedChanged(sender, e)
            chkPDDistanceMarket_CheckedChanged(sender, e)
            ' The NRI index is set after the handlers run; the block below then hides the NRI
            ' combo and its label for the listed names.
            cmbPDNRI.SelectedIndex = 1
            If strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "LifeLink Pension SP" Or strFirstProductName = "Life Time Premier" Or strFirstProductName = "Life Stage Pension Advantage" Or strFirstProductName = "Elite Pension II" Or strFirstProductName = "Assure Pension" Or strFirstProductName = "Premier Wealth" Or strFirstProductName = "Ace" Or strFirstProductName = "SmartKid Assure" Or strFirstProductName = "Assure Wealth" Or strFirstProductName = "Assure Wealth Plus" Or strFirstProductName = "Assure Wealth Super" Or strFirstProductName = "LifeTime Maxima" Or strFirstProductName = "LifeTime Pension Maxima" Or strFirstProductName = "LifeStage Wealth" Or strFirstProductName = "Whole Life" Then
                chkPDServiceTax.Visible = True
                cmbPDNRI.Visible = False
                lblPDAnri.Visible = False
            End If

            ' LoadDataAgain runs only after every restored value has gone through its handler.
            LoadDataAgain()
        ElseIf Me.Tag.ToString = "New" Then
            Me.txtPDFirstName.Text = "KUMAR"
            ' The year list is cleared first only in this branch, so loading a new entry never
            ' produces duplicate years.
            Me.cmbPDYear.Items.Clear()
            For i = DateTime.Today.Year To DateTime.Today.Year - 100 Step -1
                cmbPDYear.Items.Add(i)
            Next
            ' The flag is held False while the day, month and year are set one by one, then turned
            ' back to True.
            blnLoadDateFirstTime = False
            cmbPDDay.SelectedIndex = 11
            cmbPDMonth.SelectedIndex = 4
            cmbPDYear.SelectedIndex = 25
            blnLoadDateFirstTime = True
            cmbPDGender.SelectedIndex = 0
            cmbPDMaritalStatus.SelectedIndex = 0
            cmbPDAgeProof.SelectedIndex = 0
            cmbPDNRI.SelectedIndex = 1

            blnLoadDateFirstTime = True
            cmbPDYear.SelectedIndex = 26
            If strFirstProductName = "LifeLink Pension SP" Then
                cmbPDYear.SelectedIndex = 36
            End If
            If strFirstProductName = "Retirement Income Solution" Then
                cmbPDYear.SelectedIndex = 31
            End If
            If strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "LifeLink Pension SP" Or strFirstProductName = "Life Time Premier" Or strFirstProductName = "Life Stage Pension Advantage" Or strFirstProductName = "Elite Pension II" Or strFirstProductName = "Assure Pension" Or strFirstProductName = "Premier Wealth" Or strFirstProductName = "Ace" Or strFirstProductName = "SmartKid Assure" Or strFirstProductName = "Assure Wealth" Or strFirstProductName = "Assure Wealth Plus" Or strFirstProductName = "Assure Wealth Super" Or strFirstProductName = "SmartKid Maxima" Or strFirstProductName = "LifeStage Wealth" Or strFirstProductName = "LifeTime Maxima" Or strFirstProductName = "LifeTime Pension Maxima" Or strFirstProductName = "Whole Life" Then
                chkPDServiceTax.Visible = True
                cmbPDNRI.Visible = False
                lblPDAnri.Visible = False
            End If

            If strFirstProductName = "Pinnacle Super" Or strFirstProductName = "LifeStage WealthII" Or strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "Life Time Premier" Or strFirstProductName = "SmartKid Premier" Or strFirstProductName = "Elite Life II" Or strFirstProductName = "Elite Wealth II" Or strFirstProductName = "Wealth Builder II" Or strFirstProductName = "Smart Life" Or strFirstProductName = "Shubh Retirement" Then
                chkPDServiceTax.Visible = True
                cmbPDNRI.Visible = False
                lblPDAnri.Visible = False
            End If

            If strFirstProductName = "ForeverLife RP" Or strFirstProductName = "Immediate Annuity" Or strFirstProductName = "LifeGuard" Or strFirstProductName = "PureProtect" Or strFirstProductName = "Save N Protect" Or strFirstProductName = "Save N Protect Mass" Or strFirstProductName = "SmartKid Regular Premium" Or strFirstProductName = "Cash Bak" Or strFirstProductName = "Whole Life" Or strFirstProductName = "Future Secure" Or strFirstProductName = "Guaranteed Savings Insurance Plan" Or strFirstProductName = "iAssure Single Premium" Or strFirstProductName = "Cash Advantage" Or strFirstProductName = "HomeProtect" Or strFirstProductName = "LoanProtect" Or strFirstProductName = "Savings Suraksha" Or strFirstProductName = "Elite Retirement Solution II" Or strFirstProductName = "Retirement Income Solution IV" Or strFirstProductName = "Cash Rich Wealth Solution" Or strFirstProductName = "Systematic Retirement Solution II" Or strFirstProductName = "Tax Free Income Solution" Or strFirstProductName = "Family Income Solution Aggressive" Or strFirstProductName = "Family Income Solution Conservative" Then
                ' For these names the date becomes the first day and first month of the current
                ' year minus 35.
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 35
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            End If
            If strFirstProductName = "Wealth Protection Solution Aggressive" Or strFirstProductName = "Wealth Protection Solution Conservative" Or strFirstProductName = "Wealth Protection Solution Moderate" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 20
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            End If
            ' Blocks run in order and the last assignment wins: a name in both the long list above
            ' (index 35) and this block ends with index 45, which is the current year minus 45.
            If strFirstProductName = "Immediate Annuity" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 45
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            End If
            ' Only one arm of this chain can apply, and each sets the date to the first day and
            ' month of its own year offset.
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
            ElseIf strFirstProductName = "Protect Plus" Or strFirstProductName = "Health Protector" Then
                chkPDServiceTax.Visible = True
                cmbPDYear.SelectedIndex = 18
                cmbPDDay.SelectedIndex = 0
                cmbPDMonth.SelectedIndex = 0
            End If
            ' For these names the combo button, the add-product button and the product list are
            ' hidden; for every other name they are shown.
            If strFirstProductName = "Retirement Income Solution" Or strFirstProductName = "Crorepati Solution" Or strFirstProductName = "Retirement Income Solution II" Or strFirstProductName = "Retirement Benefit Solution" Or strFirstProductName = "Systematic Retirement Solution" Or strFirstProductName = "Systematic Income Solution" Or strFirstProductName = "Lakhpati Solution" Or strFirstProductName = "Elite Retirement Solution" Or strFirstProductName = "Shubh Vivah Solution" Or strFirstProductName = "Premium Guarantee Retirement Solution" Then
                btnCombo.Visible = False
                btnAddProduct.Visible = False
                cmbProduct.Visible = False
            Else
                btnCombo.Visible = True
                btnAddProduct.Visible = True
                cmbProduct.Visible = True
            End If
            ' The stored defaults replace the name set at the top of this branch and the gender,
            ' marital status and age-proof picks made above.
            Me.txtPDFirstName.Text = defaultFName
            Me.txtPDLastName.Text = defaultLName
            cmbPDGender.SelectedIndex = defaultGender
            cmbPDMaritalStatus.SelectedIndex = defaultMaritalStatus
            cmbPDAgeProof.SelectedIndex = defaultAgeProof

            ' These flags replace every visibility value written above, so only they decide what
            ' the user finally sees; the date picks above stay in place only when isAgeSet is
            ' False.
            btnCombo.Visible = isBtnComboVisible
            btnAddProduct.Visible = isBtnAddProdVisible
            cmbProduct.Visible = isCmbProdVisible
            chkPDServiceTax.Visible = isServiceTaxVisible
            ' The year is set before the day and month, the same order the edit path uses.
            If isAgeSet Then
                Me.cmbPDYear.SelectedIndex = Me.defaultDOBYear
                Me.cmbPDDay.SelectedIndex = Me.defaultDOBDay
                Me.cmbPDMonth.SelectedIndex = Me.defaultDOBMonth
            End If
            Me.cmbPDNRI.Visible = isNriVisible
            Me.lblPDAnri.Visible = isNriVisible
            ' The product list is refreshed for the first product only after all personal details
            ' and visibility are final.
            UpdateProductList(strFirstProductName)
        End If
        SetLoadComplete(True)
        ' CallUpfront runs only after the load flag has been set to True.
        CallUpfront()
    End Sub
    ''' <summary>
    ''' Fills the state combo with a fixed list that starts with a "Select State" entry at index 0,
    ''' selects that entry and loads the cities for it; any exception is caught and ignored, so Load
    ''' always continues.
    ''' </summary>
    Private Sub fillState()
        Try
            ' Clearing first means calling this again does not add the states twice.
            cmbState.Items.Clear()
            cmbState.Items.AddRange(New Object() {"Select State", "Andaman & Nicobar Island", "Andhra Pradesh", "Arunachal Pradesh", "Assam", "Bihar", "Chandigarh", "Dadar and Nagar Haveli", "Daman and Diu", "Delhi", "Goa", "Gujarat", "Harayana", "Himanchal Pradesh", "Jammu and Kashmir", "Karnataka", "Kerala", "Lakshadweep", "Madhya Pradesh", "Maharashtra", "Manipur", "Meghalaya", "Mizoram", "Nagaland", "Orissa", "Pondicherry", "Punjab", "Rajasthan", "Sikkim", "Tamil Nadu", "Tripura", "Uttar Pradesh", "West Bengal", "New Delhi", "Uttarakhand", "Chhattisgarh", "Telangana"})
            cmbState.SelectedIndex = 0
            ' fillcity receives the selected index, which is always 0 here, so the city list
            ' matches the placeholder entry.
            fillcity(cmbState.SelectedIndex)

        Catch ex As Exception

        End Try

    End Sub

End Class
