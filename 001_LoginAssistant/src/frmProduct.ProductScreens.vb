' Manages the product screens placed on this form and the Product table rows that record which
' products are loaded and in what order. getObject turns a product name, in its accepted
' spellings, into the screen kept in a form field, and ProductScreen makes that screen on demand.
' LoadProduct hands the screen to SetControlsLocation, which stacks it above the lower group box
' and wires its events; for a product added later it calls UpdateProductList to mark the row
' loaded, give it the next sequence number and refill the product picker.
' SetControlsAfterDeleteButton reverses this: it moves the later screens up, renumbers their rows,
' clears the deleted row, disposes the screen and refills the picker with the same rules.
' btnCombo_Click walks the loaded rows in sequence to validate and compute every screen before the
' combined report is built, while the connection cn, intSequenceNumber, objFirstProduct and
' strPreviousProductName carry the state that keeps table and screens in step.
Imports LoginAssistant.Common
Imports System.Data.OleDb
Imports LAProducts

Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the combined report. It empties the Combo table, sets the first product's Combo flag
    ''' from the number of loaded products, then validates and computes each loaded screen in
    ''' ProductSequence order while collecting their names. The minimum-premium and pop-up checks
    ''' run only after every screen has been computed, and the report is generated last. All of this
    ''' runs only when ValidateBasicInput returns False.
    ''' </summary>
    Private Sub btnCombo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCombo.Click
        'Clear up Combo before comboing
        Dim cmdClearCombo As New OleDbCommand
        Dim drProduct As OleDbDataReader
        Dim ds As DataSet
        Dim shtTotalProductLoaded As Short
        Dim LogError As New Logger

        ds = New DataSet
        Dim objProduct As LAProducts.Product
        Dim strComboQuery(1) As String
        ' Starts as Nothing and gains a comma before each product name; the first character is cut
        ' off before the report call.
        Dim strProductCode As String
        Dim objDB As New LAProducts.DBSQL

        Try
            If Not ValidateBasicInput() Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                strComboQuery(0) = "Delete * from Combo"

                objDB.ExecuteNonSql(strComboQuery)

                ' Counts the Product rows flagged as loaded; two or more make a combo.
                shtTotalProductLoaded = CType(objDB.ExecuteSQLQuery("Select Count(*) from Product where ProductAlreadyLoaded = True", DBSQL.ReturnType.rtInteger), Short)

                ' Example: a single loaded product gives a count of 1, so Combo is False, and the
                ' premium check below fails on its first condition.
                If shtTotalProductLoaded >= 2 Then
                    objFirstProduct.Combo = True
                Else
                    objFirstProduct.Combo = False
                End If

                ' Every loaded product, in sequence order, is checked and computed (which adds it to
                ' Combo); their names make the list the combined report shows.
                cmdClearCombo.CommandText = "Select * from Product where ProductAlreadyLoaded = True ORDER BY ProductSequence"
                cmdClearCombo.Connection = cn
                drProduct = cmdClearCombo.ExecuteReader
                While drProduct.Read
                    ' Column 1 of a Product row is the product name, which getObject maps to that
                    ' product's screen; the same value is appended to the name list below.
                    objProduct = CType(getObject(drProduct(1), "", ""), LAProducts.Product)

                    ' One failing screen stops the whole combo; the reader is closed here, and the
                    ' Finally block restores the cursor.
                    If objProduct.ValidateInputData = False Then
                        If drProduct IsNot Nothing Then drProduct.Close()
                        Return
                    End If

                    objProduct.EBI_Generate()
                    ' Example: loaded products Ace then Smart Life give ",Ace,Smart Life".
                    strProductCode = strProductCode & "," & drProduct(1)
                End While
                drProduct.Close()

                'Combined premium should not be less than 6000 annually
                If shtTotalProductLoaded >= 2 And SumOfProducts() < 6000 And objFirstProduct.BaseProdPaymentMode.ToUpper <> "YEARLY" Then
                    MessageBox.Show("Combined Premium should be greater than 6000 Annually", "Combo Validation")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Return

                End If

                ' A pop-up flagged on the first product halts before the report is generated, with
                ' focus back on the product picker.
                If objFirstProduct.ShowPopUp = True Then
                    cmbProduct.Focus()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Return
                End If

                ' Drops the leading comma, so ",Ace,Smart Life" becomes "Ace,Smart Life".
                strProductCode = strProductCode.Remove(0, 1)

                ' objProduct still holds the screen of the last row read. The product last in
                ' sequence therefore generates the combined report for the whole list.
                objProduct.GenerateComboEBI(strProductCode)
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            LogError.WriteException(ex)
            MessageBox.Show("Please Contact Administrator", "Error")
        Finally
            ' Runs on every exit from the Try, including the early Returns.
            If drProduct IsNot Nothing Then drProduct.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Sets Combo on every control of the form whose name getObject recognises as a product; other
    ''' controls give Nothing and are passed over. The property is set late-bound on an Object.
    ''' </summary>
    Private Sub SetCombo()
        Dim i As Integer
        Dim ctrlTemp As New Object

        i = 0
        While i <= Me.Controls.Count - 1
            ctrlTemp = getObject(Me.Controls.Item(i).Name, "", "")
            If ctrlTemp Is Nothing Then
                i += 1
            Else
                ctrlTemp.Combo = True
                i += 1
            End If
        End While

    End Sub

    ''' <summary>
    ''' Entry point for placing one product screen. It fetches or creates the screen for
    ''' strProductName and hands it to SetControlsLocation with its sequence position; a name
    ''' getObject does not know adds nothing. The application number is passed on only for saved
    ''' data, while new data passes an empty number so the screen has nothing to load.
    ''' </summary>
    Public Sub LoadProduct(ByVal strProductName As String, ByVal ProductSeq As Integer, ByVal blnNewData As Boolean, Optional ByVal strAppNo As String = "")
        Dim ctrlTemp As New Object

        ' SetLADetails runs only while blnFirstTimeLADetails is True, and the flag is cleared
        ' right after, so later calls skip it.
        If blnFirstTimeLADetails = True Then
            objFirstProduct.SetLADetails()
            blnFirstTimeLADetails = False
        End If

        ' A ProdType containing "products" in any case shows the iCare II choice and sets
        ' isIcareII, which SetControlsLocation reads to place that group under the first product.
        If ProdType.ToLower.Contains("products") Then
            isIcareII = True
            gbIsIcareII.Visible = True
            lblIcareIIAppNo.Visible = True
            txtIcareIIAppNo.Visible = True
        Else
            isIcareII = False
            gbIsIcareII.Visible = False
            lblIcareIIAppNo.Visible = False
            txtIcareIIAppNo.Visible = False
        End If

        ctrlTemp = getObject(strProductName, "", "")
        If Not ctrlTemp Is Nothing Then
            ' Late-bound assignment that gives the screen a reference back to this form.
            ctrlTemp.objFrmProduct = Me
            If blnNewData Then
                SetControlsLocation(ctrlTemp, strProductName, ProductSeq, blnNewData, "")
            Else
                SetControlsLocation(ctrlTemp, strProductName, ProductSeq, blnNewData, strAppNo)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Takes a product's name (as the Product table and the saved application rows name it) or the
    ''' name of a product screen on this form, and returns that product's screen, kept in its field
    ''' of this form; the screen is made when first asked for. strReportName gets the product's flag
    ''' in the EBI report and strProductName its name in the Product table. Returns Nothing for any
    ''' other name (the form's own controls).
    ''' </summary>
    Public Function getObject(ByVal strName As String, ByRef strReportName As String, ByRef strProductName As String) As Object
        Dim objProduct As Product
        Dim strReport As String = ""

        ' Matching is on the whole string, so spaces and dash characters count. The en dash and
        ' hyphen spellings are listed separately, and the OBTERO names keep their trailing space.
        ' Cases with several spellings also overwrite strName with one canonical name, so the
        ' caller gets the same table and control name whichever spelling came in.
        Select Case strName
            Case "Ace" : objProduct = ProductScreen(ACE) : strReport = "AC"
            Case "Premier Wealth" : objProduct = ProductScreen(PW) : strReport = "PW"
            Case "Life Time Premier" : objProduct = ProductScreen(LTPR) : strReport = "LTPR"
            Case "PinnacleII", "Pinnacle II" : strName = "PinnacleII" : objProduct = ProductScreen(PINII) : strReport = "PINII"
            Case "Pinnacle Super" : objProduct = ProductScreen(PINSUP) : strReport = "PINSUP"
            Case "LifeStage WealthII", "LifeStage Wealth II" : strName = "LifeStage WealthII" : objProduct = ProductScreen(LSWII) : strReport = "LSWII"
            Case "Life Stage Assure"
                ' These three screens are made inline with the same not-yet-made-or-disposed test
                ' that ProductScreen applies.
                If LSA Is Nothing OrElse LSA.IsDisposed Then LSA = New LAProducts.LifeStageAssure
                objProduct = LSA : strReport = "LSA"
            Case "Life Stage Pension"
                If LSP Is Nothing OrElse LSP.IsDisposed Then LSP = New LAProducts.LifeStageRPPension
                objProduct = LSP : strReport = "LSP"
            Case "Elite Pension II"
                If EP2 Is Nothing OrElse EP2.IsDisposed Then EP2 = New LAProducts.EllitePension2
                objProduct = EP2 : strReport = "EP2"
            ' Cases that set no flag, such as this one, give back an empty strReportName.
            Case "LifeLink Super Pension" : objProduct = ProductScreen(LLSP)
            Case "LifeLink Pension SP" : objProduct = ProductScreen(LLPSP) : strReport = "LLPSP"
            Case "LifeLink Wealth SP" : objProduct = ProductScreen(LLW) : strReport = "LLW"
            Case "SmartKid Premier" : objProduct = ProductScreen(SKP) : strReport = "SKP"
            Case "SmartKid New ULRP" : objProduct = ProductScreen(SKNULRP) : strReport = "SKULRP"
            Case "SmartKid New ULSP" : objProduct = ProductScreen(SKNULSP) : strReport = "SKULSP"
            Case "Smart Life" : objProduct = ProductScreen(SKS) : strReport = "SKS"
            Case "Elite Life II" : objProduct = ProductScreen(Elite_Life) : strReport = "ELII"
            Case "Elite Wealth II" : objProduct = ProductScreen(EW) : strReport = "EWII"
            Case "Wealth Builder II" : objProduct = ProductScreen(WB) : strReport = "WBII"
            ' Several names share a report flag. This one uses ELII like Elite Life II, just as
            ' the two Shubh Retirement SP names share SRSP and both iCare II entries share
            ' iCareII.
            Case "Shubh Life" : objProduct = ProductScreen(ShubhLife) : strReport = "ELII"
            Case "Guaranteed Wealth Protector" : objProduct = ProductScreen(GWP) : strReport = "GWP"
            Case "Shubh Retirement" : objProduct = ProductScreen(ShubhRetirement) : strReport = "SR"
            Case "Shubh Retirement SP" : objProduct = ProductScreen(ShubhRetirementSP) : strReport = "SRSP"
            Case "Shubh Retirement SP1" : objProduct = ProductScreen(ShubhRetirementSP1) : strReport = "SRSP"
            Case "Easy Retirement RP" : objProduct = ProductScreen(EasyRetirement) : strReport = "ER"
            Case "Easy Retirement SP" : objProduct = ProductScreen(EasyRetirementSP) : strReport = "ERSP"
            Case "Protect Plus" : objProduct = ProductScreen(protectplus)
            Case "Cash Bak" : objProduct = ProductScreen(CB) : strReport = "CB"
            Case "Cash Advantage" : objProduct = ProductScreen(CashAdvantage) : strReport = "CashAdvantage"
            Case "Assured Savings Insurance Plan", "Assured Saving Insurance Plan" : strName = "Assured Savings Insurance Plan" : objProduct = ProductScreen(ASIP) : strReport = "ASIP"
            Case "ForeverLife RP" : objProduct = ProductScreen(FEL) : strReport = "FEL"
            Case "Immediate Annuity" : objProduct = ProductScreen(IA) : strReport = "IA"
            Case "LifeGuard" : objProduct = ProductScreen(LG)
            Case "PureProtect" : objProduct = ProductScreen(PP) : strReport = "PP"
            Case "Save N Protect" : objProduct = ProductScreen(SNP) : strReport = "SNP"
            Case "Save N Protect Mass" : objProduct = ProductScreen(SNPM) : strReport = "SNPM"
            Case "SmartKid Regular Premium" : objProduct = ProductScreen(SKRP) : strReport = "SKRP"
            Case "iAssure Single Premium" : objProduct = ProductScreen(iAssure) : strReport = "iAssure"
            Case "Whole Life" : objProduct = ProductScreen(WL) : strReport = "WL"
            Case "Future Secure" : objProduct = ProductScreen(FS) : strReport = "FS"
            Case "Guaranteed Savings Insurance Plan", "Guaranteed SIP" : strName = "Guaranteed Savings Insurance Plan" : objProduct = ProductScreen(GSIP) : strReport = "GSIP"
            Case "Savings Suraksha" : objProduct = ProductScreen(SaS) : strReport = "SS"
            Case "Anmol Bachat" : objProduct = ProductScreen(AnmolBachat) : strReport = "AB"
            Case "HomeProtect" : objProduct = ProductScreen(HP) : strReport = "HP"
            Case "LoanProtect" : objProduct = ProductScreen(LP) : strReport = "LP"
            Case "iCare II" : objProduct = ProductScreen(icare2) : strReport = "iCareII"
            Case "iCare II-attachment" : objProduct = ProductScreen(icare2A) : strReport = "iCareII"
            Case "iProtect" : objProduct = ProductScreen(iProtect) : strReport = "iProtect"
            Case "Income Plan", "OBTERO Income Plan Immediate ", "OBTERO Income Plan Future " : strName = "Income Plan" : objProduct = ProductScreen(IPLN) : strReport = "IP"
            Case "Guaranteed Income Plan" : objProduct = ProductScreen(GIPLN) : strReport = "GIP"
            Case "Diabetes Care", "Diabetes Care Plus" : strName = "Diabetes Care" : objProduct = ProductScreen(DC) : strReport = "DC"
            Case "Diabetes Assure" : objProduct = ProductScreen(DC_Assure) : strReport = "DC_Assure"
            Case "Diabetes Care Active" : objProduct = ProductScreen(DC_Active) : strReport = "DC_Active"
            Case "Hospital Care II" : objProduct = ProductScreen(HC2) : strReport = "HCII"
            Case "Crisis Cover" : objProduct = ProductScreen(CriC) : strReport = "CRIS"
            Case "MediAssure" : objProduct = ProductScreen(MA) : strReport = "MA"
            Case "Health Saver" : objProduct = ProductScreen(HS) : strReport = "HS"
            Case "Health Saver Future Secure" : objProduct = ProductScreen(HSFS) : strReport = "HSFS"
            Case "Health Protector"
                objProduct = ProductScreen(healthprotector)
                ' The same screen prints under option I or option II of its coverage.
                strReport = IIf(objProduct.Controls.Find("cmbCoverageOption", True)(0).Text.ToUpper.Contains("OPTION II"), "HPII", "HPI")
            Case "Retirement Income Solution" : objProduct = ProductScreen(IncomeForever)
            Case "Retirement Income Solution II" : objProduct = ProductScreen(RetirmentSolutionII)
            Case "Retirement Income Solution III" : objProduct = ProductScreen(RetirementIncomeSolutionIII)
            Case "Retirement Income Solution IV" : objProduct = ProductScreen(RetirementIncomeSolutionIV)
            Case "Retirement Benefit Solution", "Retirement Benefit Solution(II)" : strName = "Retirement Benefit Solution" : objProduct = ProductScreen(RetirementBenefit)
            Case "Crorepati Solution" : objProduct = ProductScreen(CRP)
            Case "Systematic Retirement Solution" : objProduct = ProductScreen(SystematicRetirementSolutionI)
            Case "Systematic Retirement Solution II" : objProduct = ProductScreen(SystematicRetirementSolutionII)
            Case "Systematic Income Solution", "Systematic Income Solution II", "Systematic Income Solution III", "Systematic Income Solution IV" : strName = "Systematic Income Solution" : objProduct = ProductScreen(MultipleWealthBuilder)
            Case "Tax Free Income Solution", "Tax Free Income Solution II", "Tax Free Income Solution III", "Tax Free Income Solution IV" : strName = "Tax Free Income Solution" : objProduct = ProductScreen(TaxFreeIncomeSolution)
            Case "Lakhpati Solution" : objProduct = ProductScreen(GSIPLakhpati)
            Case "Elite Retirement Solution" : objProduct = ProductScreen(EliteWealthRetirement)
            Case "Elite Retirement Solution II" : objProduct = ProductScreen(EliteRetirementSolutionII)
            Case "Shubh Vivah Solution", "Shubh Vivah Solution (10 Years)", "Shubh Vivah Solution (15 Years)", "Shubh Vivah Solution (20 Years)" : strName = "Shubh Vivah Solution" : objProduct = ProductScreen(ShubhVivahSolution)
            Case "Premium Guarantee Retirement Solution" : objProduct = ProductScreen(ShubhRetirementSolution)
            Case "Cash Rich Wealth Solution" : objProduct = ProductScreen(CashRichWealthSolution)
            Case "Cash Rich Retirement Solution", "Cashrich Retirement Solution" : strName = "Cash Rich Retirement Solution" : objProduct = ProductScreen(CashrichRetirementSolution)
            Case "Early Cash Solution" : objProduct = ProductScreen(EarlyCashSolution)
            Case "Young Genius" : objProduct = ProductScreen(YoungGenius)
            Case "Income Forever Solution" : objProduct = ProductScreen(incomeforever2)
            Case "Installment Based Savings Solution" : objProduct = ProductScreen(IBS)
            Case "Money Back Solution" : objProduct = ProductScreen(MoneyBackSolution)
            Case "Family Income Solution Aggressive", "Family Income Solution – Aggressive" : strName = "Family Income Solution Aggressive" : objProduct = ProductScreen(FamilyIncomeSolutionAggressive)
            Case "Family Income Solution Moderate", "Family Income Solution – Moderate" : strName = "Family Income Solution Moderate" : objProduct = ProductScreen(FamilyIncomeSolutionModerate)
            Case "Family Income Solution Conservative", "Family Income Solution - Conservative" : strName = "Family Income Solution Conservative" : objProduct = ProductScreen(FamilyIncomeSolutionConservative)
            Case "Family Income Solution II - Aggressive", "Family Income Solution II – Aggressive" : strName = "Family Income Solution II - Aggressive" : objProduct = ProductScreen(FISIIA)
            Case "Family Income Solution II - Conservative", "Family Income Solution II – Conservative" : strName = "Family Income Solution II - Conservative" : objProduct = ProductScreen(FISIIC)
            Case "Grand Parent Gifting Solution - Aggressive", "Grand Parent Gifting Solution – Aggressive" : strName = "Grand Parent Gifting Solution - Aggressive" : objProduct = ProductScreen(GPGSA)
            Case "Grand Parent Gifting Solution - Moderate", "Grand Parent Gifting Solution – Moderate" : strName = "Grand Parent Gifting Solution - Moderate" : objProduct = ProductScreen(GPGSM)
            Case "Grand Parent Gifting Solution - Conservative", "Grand Parent Gifting Solution – Conservative" : strName = "Grand Parent Gifting Solution - Conservative" : objProduct = ProductScreen(GPGSC)
            ' This name builds a GrandParentSolutionConservative and sets no report flag.
            Case "Wealth Protection Solution Conservative", "Wealth Protection Solution - Conservative" : strName = "Wealth Protection Solution Conservative"
                If WealthProtectionSolutionConservative Is Nothing OrElse WealthProtectionSolutionConservative.IsDisposed Then WealthProtectionSolutionConservative = New LAProducts.GrandParentSolutionConservative
                objProduct = WealthProtectionSolutionConservative
            ' Unknown names return before the ByRef arguments are written, so callers keep
            ' whatever they passed. SetControlsLocation and UpdateProductList rely on this by
            ' passing the name itself as the target.
            Case Else
                Return Nothing
        End Select
        ' A caller that passes a literal "" gets these writes made to a temporary copy; only
        ' variables passed in receive the flag or canonical name.
        strReportName = strReport
        strProductName = strName
        Return objProduct
    End Function

    ''' <summary>
    ''' The product screen kept in a field of this form, made anew when there is none yet or the one
    ''' there was deleted.
    ''' </summary>
    Private Function ProductScreen(Of T As {Product, New})(ByRef ctrlProduct As T) As T
        ' Because the field is passed ByRef, a newly made screen is written back into the form's
        ' field, so the next call for that product returns the same instance. A screen disposed by
        ' SetControlsAfterDeleteButton reports IsDisposed and is replaced here.
        If ctrlProduct Is Nothing OrElse ctrlProduct.IsDisposed Then ctrlProduct = New T
        Return ctrlProduct
    End Function

    ''' <summary>
    ''' Puts a product screen on the form: the first under the personal details (with the iCare II
    ''' choice under it when the form shows one), every further one where the lower group box stood;
    ''' the lower group box then moves under it. The screen is named after its product, which is how
    ''' getObject and the screen's own Delete button find it again. The first product sets the
    ''' personal-detail defaults that SetDefault and the form's load apply; a product added later
    ''' goes into the product list bookkeeping. Every product but the first gets its Delete button;
    ''' a product that reports its changes is joined to the form, and the iCare II attachment to the
    ''' form's notice of them.
    ''' </summary>
    Private Sub SetControlsLocation(ByVal ctrlTemp As Object, ByVal strProductName As String, ByVal ProductSeq As Integer, ByVal blnNewData As Boolean, ByVal strAppNo As String)
        Dim ctrlProduct As Product = CType(ctrlTemp, Product)
        Dim strTableName As String = strProductName
        Dim intTop As Integer

        ' strTableName starts as the given name and is overwritten with the canonical one when
        ' getObject knows it; for example, "Pinnacle II" becomes "PinnacleII". That name becomes
        ' the control's Name and the Product table key.
        getObject(strProductName, "", strTableName)
        ctrlProduct.Name = strTableName
        ' Saved application number the screen uses for its own load; it is empty for new data.
        ctrlProduct.strApplicationNumber_ForLoad = strAppNo
        ' The product holds the number box's text (empty until a number is typed), as its change
        ' handler hands it on.
        ctrlProduct.AppNo = txtLAApplicationNo.Text
        ' A saved product loads its values as soon as it is shown, before the window's load hands
        ' on the proposer; the gender FrmMain put on the window goes with it. The date of birth and
        ' age can reach a product only after its own load, so the products run no checks until the
        ' window's load has handed on the whole proposer.
        If CStr(Me.Tag) = "Edit" Then
            ctrlProduct.LoadEXE = False
            ctrlProduct.Gender = cmbPDGender.Text
        End If
        ' Only products added to the first one can be deleted; the first one holds the base
        ' payment mode.
        ctrlTemp.ShowDeleteButton = (ProductSeq <> 1)
        ' The products an iCare II can be attached to report their changes to the form, which
        ' passes them on to the attached iCare II.
        If ctrlProduct.GetType().GetField("NotifyPropertyChange") IsNot Nothing Then
            ctrlTemp.NotifyPropertyChange = New Product.UCPropertyChangeDelegate(AddressOf UserControl_SelectedIndexChanged)
        End If
        If ctrlProduct Is icare2A Then
            ' SetParameterValueNotify is the form's delegate, pointed at the attached iCare II's
            ' callback.
            SetParameterValueNotify = AddressOf icare2A.SetParamValueCallbackFn
        End If
        ' Example: personal details at Y 100 with height 200 put the first product at Y 300. Every
        ' later product takes the lower group box's current Y, which the end of this method moved
        ' beneath the previous screen.
        If ProductSeq = 1 Then
            intTop = GPPersonalDetails.Location.Y + GPPersonalDetails.Height
        Else
            intTop = GPBelow.Location.Y
        End If
        ctrlProduct.Location = New Point(6, intTop)
        ' intTabIndex is a form-wide counter, so screens tab in the order they were added.
        ctrlProduct.TabIndex = intTabIndex
        intTabIndex += 1
        Me.Controls.Add(ctrlProduct)
        ' intTop now points below the screen; the iCare II group, when shown, is added under the
        ' first product, and the lower group box is moved to the final value. Example: a first
        ' product 400 high at Y 300 with a 50-high iCare II group leaves the box at Y 750.
        intTop += ctrlProduct.Height

        If ProductSeq = 1 Then
            strFirstProductName = strTableName
            objFirstProduct = ctrlProduct
            lblUserControlName.Text = ctrlProduct.Name
            If isIcareII Then
                gbIsIcareII.Location = New Point(6, intTop)
                intTop += gbIsIcareII.Height
            End If
            ' Personal details as per the first product: a saved application keeps the proposer
            ' FrmMain has put on the form, a new one starts with a sample proposer and the first
            ' entry of each list. An iSolutions combo is one product, so nothing can be added to it.
            If CStr(Me.Tag) = "Edit" Then
                defaultFName = txtPDFirstName.Text
                defaultLName = txtPDLastName.Text
                defaultGender = cmbPDGender.SelectedIndex
                defaultMaritalStatus = cmbPDMaritalStatus.SelectedIndex
                defaultAgeProof = cmbPDAgeProof.SelectedIndex
            Else
                defaultFName = "SAMPLE"
                defaultLName = ""
                defaultGender = 0
                defaultMaritalStatus = 0
                defaultAgeProof = 0
            End If
            isServiceTaxVisible = True
            isNriVisible = False
            ' A ProdType containing "combo" hides the combo button, the add button and the product
            ' picker together.
            isBtnComboVisible = Not ProdType.ToLower.Contains("combo")
            isBtnAddProdVisible = isBtnComboVisible
            isCmbProdVisible = isBtnComboVisible
        ElseIf blnNewData Then
            ' A product added to the window takes the proposer's details shown on it, through the
            ' same handlers the load of a saved application calls; the iCare II attachment goes
            ' with its base product and is not listed on its own. As at the window's load, the
            ' products run no checks until they hold every detail (the caller's CallUpfront runs them).
            SetLoadComplete(False)
            txtPDFirstName_TextChanged(Me, EventArgs.Empty)
            txtPDLastName_TextChanged(Me, EventArgs.Empty)
            cmbPDGender_SelectedIndexChanged(Me, EventArgs.Empty)
            cmbPDAgeProof_SelectedIndexChanged(Me, EventArgs.Empty)
            cmbPDMaritalStatus_SelectedIndexChanged(Me, EventArgs.Empty)
            chkPDStaff_CheckedChanged(Me, EventArgs.Empty)
            txtPDCurrentAge_TextChanged(Me, EventArgs.Empty)
            chkPDServiceTax_CheckedChanged(Me, EventArgs.Empty)
            chkPDDistanceMarket_CheckedChanged(Me, EventArgs.Empty)
            ' It takes the login section's proofs too, as the first one takes them at the window's load.
            ctrlProduct.AddressPhotoProof = cmbLAAddressProof.Text
            ctrlProduct.IdentityProof = cmbLAIdentityProof.Text
            ctrlProduct.IncomeProof = cmbLAIncomeProof.Text
            SetLoadComplete(True)
            ' UpdateProductList marks the row loaded and takes the next sequence number, so the
            ' attachment gets neither and stays out of the numbering.
            If Not ctrlProduct Is icare2A Then UpdateProductList(strTableName)
        End If
        ' Runs for every product, so the lower group box sits right below the newest screen.
        GPBelow.Location = New Point(6, intTop)
    End Sub

    ''' <summary>
    ''' Visits every control on the form; those that getObject recognises by name are product
    ''' screens, and each reloads its saved values.
    ''' </summary>
    Private Sub LoadDataAgain()
        '**Function: Re-Load, Re-Calculate data in case user comes from Step 4
        Dim i As Integer
        Dim objProduct As LAProducts.Product

        i = 0
        While i <= Me.Controls.Count - 1
            objProduct = CType(getObject(Me.Controls.Item(i).Name, "", ""), LAProducts.Product)
            If Not objProduct Is Nothing Then
                ' The number FrmMain's retrieve handed on, whichever name the product was saved under.
                objProduct.LoadDataonProduct(objProduct.strApplicationNumber_ForLoad)
            End If
            i += 1
        End While

    End Sub

    ''' <summary>
    ''' Calls UpdateLASection on the screen of each loaded Product row, in sequence order. The rows
    ''' are read on a connection opened here on the Jet database at dbUtility.getDbPath, and that
    ''' connection is closed at the end.
    ''' </summary>
    Public Sub UpdateLADataINALLPRODUCT()

        Dim drProduct As OleDbDataReader
        Dim ObjProduct As Object

        Dim strControlName As String
        ObjProduct = New Object

        'Use a separate connection here instead of cn
        Dim tempCn As New OleDbConnection
        Dim tempCd As New OleDbCommand
        Dim StrCn As String

        StrCn = dbUtility.getDbPath()
        tempCn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & StrCn & ";Persist Security Info=False"
        tempCn.Open()

        tempCd.CommandText = "Select * from Product where ProductAlreadyLoaded = True order by ProductSequence"
        tempCd.Connection = tempCn

        drProduct = tempCd.ExecuteReader

        While drProduct.Read
            ' Rows whose fourth column is 1 get no update; UpdatePayMode applies the same test.
            If drProduct.Item(3) = 1 Then Continue While

            ObjProduct = getObject(CStr(drProduct.Item(1)), "", strControlName)

            ' Loaded rows that have no screen in getObject are passed over.
            If ObjProduct Is Nothing Then
                Continue While
            End If

            ' Late-bound call, so the screen's type must expose UpdateLASection.
            ObjProduct.UpdateLASection()
        End While

        drProduct.Close()
        tempCd.Dispose()
        tempCn.Close()
    End Sub

    ''' <summary>
    ''' Same walk as UpdateLADataINALLPRODUCT, but each loaded screen refreshes its payment mode
    ''' through UpdateMode.
    ''' </summary>
    Public Sub UpdatePayMode()

        Dim drProduct As OleDbDataReader
        Dim ObjProduct As Object

        ObjProduct = New Object

        'Use a separate connection here instead of cn
        Dim tempCn As New OleDbConnection
        Dim tempCd As New OleDbCommand
        Dim StrCn As String

        StrCn = dbUtility.getDbPath()
        tempCn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & StrCn & ";Persist Security Info=False"
        tempCn.Open()

        tempCd.CommandText = "Select * from Product where ProductAlreadyLoaded = True order by ProductSequence"
        tempCd.Connection = tempCn

        drProduct = tempCd.ExecuteReader

        While drProduct.Read
            If drProduct.Item(3) = 1 Then Continue While

            ObjProduct = getObject(CStr(drProduct.Item(1)), "", "")

            If ObjProduct Is Nothing Then
                Continue While
            End If

            ObjProduct.UpdateMode()
        End While

        drProduct.Close()
        tempCd.Dispose()
        tempCn.Close()
    End Sub

    ''' <summary>
    ''' Records a newly added product in the Product table, setting its loaded flag and giving it
    ''' the next sequence number from intSequenceNumber. It then refills the product picker with the
    ''' products still allowed beside it. The choice depends on the product just added and, for
    ''' Cancer Care, on the one added before it, held in strPreviousProductName.
    ''' </summary>
    Public Sub UpdateProductList(ByVal strProductName As String)

        Dim cmd As New OleDbCommand
        Dim drProduct As OleDbDataReader

        ' Plus and Super variants share the row of their base product, and spaced spellings map to
        ' the table's spelling.
        If strProductName = "Diabetes Care Plus" Then strProductName = "Diabetes Care"
        If strProductName = "Cancer Care Plus" Then strProductName = "Cancer Care"
        If strProductName = "Assure Wealth Plus" Then strProductName = "Assure Wealth"
        If strProductName = "Assure Wealth Super" Then strProductName = "Assure Wealth"
        If strProductName = "Health Assure Plus" Then strProductName = "Health Assure"
        If strProductName = "Pinnacle II" Then strProductName = "PinnacleII"
        If strProductName = "LifeStage Wealth II" Then strProductName = "LifeStage WealthII"
        If strProductName = "Systematic Retirement Solution" Then strProductName = "Systematic Retirement Solution"
        ' So is the screen's own title that a saved application carries (getObject takes them all).
        getObject(strProductName, "", strProductName)

        cmd.CommandText = "UPDATE Product SET ProductAlreadyLoaded = True WHERE ProductName=?"
        cmd.CommandType = CommandType.Text
        cmd.Connection = cn
        ' If() turns a Nothing name into an empty string before binding.
        cmd.Parameters.AddWithValue("@ProductName", If(strProductName, ""))
        cmd.ExecuteNonQuery()

        ' OLE DB parameters are positional, so the one parameter already added also binds to this
        ' statement's single ?; the sequence value is written into the text itself.
        cmd.CommandText = "UPDATE Product SET ProductSequence = " & CStr(intSequenceNumber) & " WHERE ProductName=?"
        cmd.ExecuteNonQuery()
        cmd.Parameters.Clear()

        ' Example: adding a product while the counter is 3 gives that row sequence 3 and leaves
        ' the counter at 4.
        intSequenceNumber += 1
        cmbProduct.Items.Clear()
        cmbProduct.Text = ""

        ' Once the counter reaches 5 the picker is left empty, so no further product can be
        ' chosen. This return and the next one also leave strPreviousProductName unchanged.
        If intSequenceNumber >= 5 Then Return

        ' These two products allow nothing beside them.
        If strProductName = "Save N Protect Mass" Or strProductName = "Immediate Annuity" Then Return

        ' Diabetes products allow only Cancer Care and other Diabetes products; the health
        ' products exclude every Diabetes product.
        If strProductName = "Diabetes Care" Or strProductName = "Diabetes Assure" Or strProductName = "Diabetes Care Active" Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and ((ProductName='Cancer Care') or (ProductName like 'Diabetes%'))"

        ElseIf strProductName = "Health Assure" Or strProductName = "Hospital Care" Or strProductName = "Hospital Care II" Or strProductName = "Crisis Cover" Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and (ProductName not like 'Diabetes%')"

        ElseIf strProductName = "Cancer Care" And (strPreviousProductName = "Diabetes Care" Or strPreviousProductName = "Diabetes Assure" Or strPreviousProductName = "Diabetes Care Active") Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and (ProductName like 'Diabetes%')"

        ElseIf strProductName = "Cancer Care" And (strPreviousProductName = "Health Assure" Or strPreviousProductName = "Hospital Care" Or strPreviousProductName = "Hospital Care II" Or strPreviousProductName = "Crisis Cover") Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and (ProductName not like 'Diabetes%')"

        Else
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True)"
        End If

        strPreviousProductName = strProductName

        cmd.CommandType = CommandType.Text
        cmd.Connection = cn
        drProduct = cmd.ExecuteReader

        While drProduct.Read
            ' Health Assure is listed as Health Assure Plus, and picking it is mapped back by the
            ' first lines of this method.
            If drProduct.Item(1) = "Health Assure" Then
                cmbProduct.Items.Add("Health Assure Plus")
            Else
                cmbProduct.Items.Add(drProduct.Item(1))
            End If
        End While

        drProduct.Close()
        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Linear search over the first noofproduct entries; returns True when any of them equals
    ''' producttosearch. A count of 0 gives False without reading the array.
    ''' </summary>
    Private Function ProductExit(ByVal productlist() As String, ByVal noofproduct As Integer, ByVal producttosearch As String) As Boolean
        Dim i As Integer
        Dim ext As Boolean
        ext = False
        i = 0
        Do While i <= noofproduct - 1

            If productlist(i) = producttosearch Then
                ext = True
            End If
            i += 1
        Loop
        Return ext

    End Function

    ''' <summary>
    ''' Recalculates the age whenever the year changes, once blnLoadDateFirstTime allows it and
    ''' CheckDOB accepts the three lists. isACB chooses ageCalculation_IA over ageCalculation. A
    ''' negative age means a date after today, so the message shows today's date and focus returns
    ''' to the year list.
    ''' </summary>
    Private Sub cmbPDYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPDYear.SelectedIndexChanged
        Dim AcceleratedCriticalBenefitFiftyAndCratered As Boolean

        If blnLoadDateFirstTime = True Then
            If CheckDOB() = True Then
                AcceleratedCriticalBenefitFiftyAndCratered = checkACBeligibility()
                If AcceleratedCriticalBenefitFiftyAndCratered = True Then
                    ' The text is built as month/day/year and read by Date.Parse in that order,
                    ' whatever the culture.
                    txtPDCurrentAge.Text = Common.ageCalculation_IA(Date.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                Else
                    txtPDCurrentAge.Text = Common.ageCalculation(Date.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                End If
                If Convert.ToInt32(txtPDCurrentAge.Text) < 0 Then
                    MessageBox.Show("Invalid Date, on or before " & Date.Now.ToString("dd/MM/yyyy"), "Login Assistant")
                    cmbPDYear.Focus()
                End If
            Else

                cmbPDYear.Focus()

            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns isACB as it stands.
    ''' </summary>
    Private Function checkACBeligibility() As Boolean
        If isACB = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same steps as the year handler, but focus returns to the day list.
    ''' </summary>
    Private Sub cmbPDDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPDDay.SelectedIndexChanged
        Dim AcceleratedCriticalBenefitFiftyAndCratered As Boolean

        If blnLoadDateFirstTime = True Then
            If CheckDOB() = True Then
                AcceleratedCriticalBenefitFiftyAndCratered = checkACBeligibility()
                If AcceleratedCriticalBenefitFiftyAndCratered = True Then
                    txtPDCurrentAge.Text = Common.ageCalculation_IA(Date.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                Else
                    txtPDCurrentAge.Text = Common.ageCalculation(Date.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                End If
                If Convert.ToInt32(txtPDCurrentAge.Text) < 0 Then
                    MessageBox.Show("Invalid Date, on or before " & Date.Now.ToString("dd/MM/yyyy"), "Login Assistant")
                    cmbPDDay.Focus()
                End If
            Else

                cmbPDDay.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the year handler, but focus returns to the month list.
    ''' </summary>
    Private Sub cmbPDMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPDMonth.SelectedIndexChanged
        Dim AcceleratedCriticalBenefitFiftyAndCratered As Boolean

        If blnLoadDateFirstTime = True Then
            If CheckDOB() = True Then
                AcceleratedCriticalBenefitFiftyAndCratered = checkACBeligibility()
                If AcceleratedCriticalBenefitFiftyAndCratered = True Then
                    txtPDCurrentAge.Text = Common.ageCalculation_IA(Date.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                Else
                    txtPDCurrentAge.Text = Common.ageCalculation(Date.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
                End If
                If Convert.ToInt32(txtPDCurrentAge.Text) < 0 Then
                    MessageBox.Show("Invalid Date, on or before " & Date.Now.ToString("dd/MM/yyyy"), "Login Assistant")
                    cmbPDMonth.Focus()
                End If
            Else

                cmbPDMonth.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes a product screen after confirmation and closes the gap it leaves. Each later screen
    ''' moves up into the freed position and its row takes the next lower sequence number. The
    ''' deleted row gets sequence 0 and is marked not loaded, the screen is disposed, the picker is
    ''' refilled and the form's counter drops by one.
    ''' </summary>
    Public Sub SetControlsAfterDeleteButton(ByVal strProductName As String)
        '* After some Delete button on a specific product has been pressed then
        '* the page should reload the rest of the product using the correct
        '* sequence number from the database.
        Dim cmd As OleDbCommand
        Dim drProdName As OleDbDataReader
        Dim i, intTotalProductLoaded As Integer
        Dim ctrlThisCtrl As LAProducts.Product
        Dim ctrlNextCtrl As LAProducts.Product
        Dim strProductNameThis As String
        Dim strProductsNameNext As String
        Dim positionx, positiony As Integer
        ' This local shadows the form's counter of the same name, which is why the last line uses
        ' Me. to reach the field.
        Dim intSequenceNumber As Integer
        Dim amount As Object

        If MessageBox.Show("Are You Sure You Want To Delete This Product", "Login Assistant", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then Exit Sub

        cmd = New OleDbCommand
        cmd.CommandText = "Select Max(ProductSequence) from Product"
        cmd.CommandType = CommandType.Text

        cmd.Connection = cn
        ' The highest sequence in the table is taken as the number of loaded products; deleted
        ' rows are set to 0 below, so they do not raise it.
        intTotalProductLoaded = CInt(cmd.ExecuteScalar)

        ' strProductsNameNext receives the canonical name of the deleted product, which is the key
        ' for every statement about its row.
        ctrlThisCtrl = CType(getObject(strProductName, "", strProductsNameNext), LAProducts.Product)

        ' With two or fewer products before the deletion, at most one remains, so the combo flag
        ' is turned off.
        If intTotalProductLoaded <= 2 Then
            objFirstProduct.Combo = False
        End If

        '* Checks for the Product Sequence for the record that needs to be deleted.
        cmd.CommandText = "Select Max(ProductSequence) from Product where ProductName = ?"
        cmd.Parameters.AddWithValue("@ProductName", If(strProductsNameNext, ""))

        positionx = ctrlThisCtrl.Location.X
        positiony = ctrlThisCtrl.Location.Y

        ' Example: loaded sequences 1 to 4 and product 2 deleted. The loop starts at 3 and moves
        ' screen 3 into product 2's place as sequence 2, then screen 4 under it as sequence 3, and
        ' stops after 4.
        intSequenceNumber = CInt(cmd.ExecuteScalar)
        intSequenceNumber += 1

        Do While intSequenceNumber <= intTotalProductLoaded
            cmd.Parameters.Clear()
            cmd.CommandText = "Select ProductName from Product where ProductSequence = " & CStr(intSequenceNumber)
            strProductNameThis = CStr(cmd.ExecuteScalar)

            ' The deleted product's name stays in strProductsNameNext for the updates after the loop.
            ctrlNextCtrl = CType(getObject(strProductNameThis, "", ""), LAProducts.Product)

            ' Rows with no screen in getObject are stepped over without moving anything, and
            ' amount counts them.
            If ctrlNextCtrl Is Nothing Then
                amount += 1
                intSequenceNumber = intSequenceNumber + 1
                Continue Do
            End If

            ctrlNextCtrl.Location = New System.Drawing.Point(positionx, positiony)
            ' Each moved screen pushes the next position down by its own height, so screens of
            ' different heights stack without gaps.
            positiony = positiony + ctrlNextCtrl.Height

            cmd.CommandText = "Update Product set ProductSequence = " & CStr(intSequenceNumber - 1) & " where ProductName =?"
            cmd.Parameters.AddWithValue("@ProductName", If(strProductNameThis, ""))
            cmd.ExecuteNonQuery()

            intSequenceNumber = intSequenceNumber + 1
        Loop

        ' If the deleted product was the last one, the loop does not run and the lower group box
        ' takes the deleted screen's place.
        GPBelow.Location = New System.Drawing.Point(positionx, positiony)

        cmd.Parameters.Clear()
        ' The same positional parameter serves both resets of the deleted row.
        cmd.CommandText = "Update Product set ProductSequence = 0 where ProductName =?"
        cmd.Parameters.AddWithValue("@ProductName", If(strProductsNameNext, ""))
        cmd.ExecuteNonQuery()

        cmd.CommandText = "Update Product set ProductAlreadyLoaded = False where ProductName =?"
        cmd.ExecuteNonQuery()
        cmd.Parameters.Clear()

        ' Disposing also takes the screen off the form, and ProductScreen builds a fresh one if
        ' the product is added again.
        ctrlThisCtrl.Dispose()

        cmbProduct.Items.Clear()
        cmbProduct.Text = ""
        cmbProduct.Text = "Select Product"

        ' Arrays with indices 0 to 3, filled in sequence order with each loaded row's name (column
        ' 1) and its column 3 value; i ends as the number of rows read.
        Dim strAddedProduct(3) As String
        Dim intAddedProduct(3) As Integer
        i = 0

        cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = True) order by ProductSequence"
        drProdName = cmd.ExecuteReader

        While drProdName.Read
            strAddedProduct(i) = CStr(drProdName.Item(1))
            intAddedProduct(i) = CInt(drProdName.Item(3))
            i += 1
        End While

        drProdName.Close()


        ' The picker is rebuilt with the same rules as UpdateProductList, keyed on the last loaded
        ' product; with none left every product is offered. The Cancer Care branches check the
        ' whole loaded list, not only the previous entry.
        If i = 0 Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True)"
        ElseIf strAddedProduct(i - 1) = "Diabetes Care" Or strAddedProduct(i - 1) = "Diabetes Assure" Or strAddedProduct(i - 1) = "Diabetes Care Active" Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and ((ProductName='Cancer Care') or (ProductName like 'Diabetes%'))"
        ElseIf strAddedProduct(i - 1) = "Health Assure" Or strAddedProduct(i - 1) = "Hospital Care" Or strAddedProduct(i - 1) = "Hospital Care II" Or strAddedProduct(i - 1) = "Crisis Cover" Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and (ProductName not like 'Diabetes%')"
        ElseIf strAddedProduct(i - 1) = "Cancer Care" And (ProductExit(strAddedProduct, i, "Diabetes Care") Or ProductExit(strAddedProduct, i, "Diabetes Assure") Or ProductExit(strAddedProduct, i, "Diabetes Care Active")) Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and (ProductName like 'Diabetes%')"
        ElseIf strAddedProduct(i - 1) = "Cancer Care" And (ProductExit(strAddedProduct, i, "Health Assure") Or ProductExit(strAddedProduct, i, "Hospital Care") Or ProductExit(strAddedProduct, i, "Hospital Care II") Or ProductExit(strAddedProduct, i, "Crisis Cover")) Then
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True) and (ProductName not like 'Diabetes%')"
        Else
            cmd.CommandText = "select * from Product WHERE (ProductAlreadyLoaded = False) and (ProductAdd = True)"
        End If

        cmd.CommandType = CommandType.Text
        cmd.Connection = cn

        drProdName = cmd.ExecuteReader

        While drProdName.Read
            If drProdName.Item(1) = "Health Assure" Then
                cmbProduct.Items.Add("Health Assure Plus")
            Else
                cmbProduct.Items.Add(drProdName.Item(1))
            End If
        End While

        drProdName.Close()
        cmd.Dispose()
        cmd.Dispose()

        ' With a slot freed, the next added product takes a number one lower.
        Me.intSequenceNumber = Me.intSequenceNumber - 1

    End Sub

End Class
