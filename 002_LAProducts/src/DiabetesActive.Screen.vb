' Runs the entry screen for one insurance product. On load it reads age, term, maturity and
' sum-assured limits from EBIParameters into fields, fills the drop-downs and derives the single
' term choice. ValidateInputData and PopulateTerm then check against those limits. Clicking
' Generate validates, including a premium calculation, and then either shows the combo pop-up or
' writes one row to the DCActive table and runs the "DC_Active" report. LoadComplete stays False
' until loading ends, so validation started by control events during load does nothing.
Imports System
Imports System.Windows.Forms


Partial Public Class DiabetesActive
    Inherits Product


    Private Sub DiabetesActive_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' While False, ValidateInputData exits at once with its default False and shows no
        ' messages.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        objParameterToRead = New EBIParameters()

        ' These limits must be read before PopulateTerm runs below, because it derives the term
        ' from iMaxMaturity, iMaxTerm and iMaxAge.
        iMinAge = objParameterToRead.getValueForSArray("DBCA_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("DBCA_MaxApplicantAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("DBCA_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("DBCA_MaxTerm", 0)
        iMaxMaturity = objParameterToRead.getValueForSArray("DBCA_MaturityAge", 0)
        intMinSA = objParameterToRead.getValueForSArray("DBCA_MinSA", 0)
        intMaxSA = objParameterToRead.getValueForSArray("DBCA_MaxSA", 0)




        ' Offers three fixed sums assured: the minimum, half the maximum and the maximum. For
        ' example, a maximum of 500000 gives a middle choice of 250000.
        cmbPODSumAssured.Items.Clear()
        cmbPODSumAssured.Items.Add(objParameterToRead.getValueForSArray("DBCA_MinSA", 0))
        cmbPODSumAssured.Items.Add(objParameterToRead.getValueForSArray("DBCA_MaxSA", 0) / 2)
        cmbPODSumAssured.Items.Add(objParameterToRead.getValueForSArray("DBCA_MaxSA", 0))
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)



        PopulateTerm()

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)


        cmbPODSumAssured.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0

        If Common.blnSetData Then UpdateLASection()

        ' When the base product is paid by Monthly-ECS, this product is forced onto the base
        ' product's ECS city and the choice is locked.
        If (blnShowDeleteButton And (Product.BaseProdPaymentMode = "Monthly-ECS")) Then
            cmbPODECSCity.SelectedIndex = Product.BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
        objParameterToRead = Nothing
        LoadComplete = True

    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        ' When ShowPopUp returns True, focus moves to the combo pop-up and nothing is generated on
        ' this click.
        If ValidateInputData() = True Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("DC_Active")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Public Overrides Function ValidateInputData() As Boolean

        If LoadComplete = False Then Exit Function
        ValidateInputData = True

        ' A True result from ValidateBasicInput means the basic input failed here.
        If objFrmProduct.ValidateBasicInput Then
            ValidateInputData = False
            Exit Function
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Payment Mode", strProductName)
            Return False
        End If
        If cmbPODSumAssured.SelectedIndex = -1 Then
            MessageBox.Show("Please Enter Sum Assured ", strProductName)
            Return False
        End If

        If Age < iMinAge Or Age > iMaxAge Then
            MessageBox.Show("Age should be between " & iMinAge & " to " & iMaxAge, strProductName)
            Return False
        End If

        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Term", strProductName)
            Return False
        End If


        ' An ECS city is required only for the Monthly-ECS payment mode.
        If cmbPODPaymentMode.Text = "Monthly-ECS" And cmbPODECSCity.SelectedIndex = -1 Then
            MessageBox.Show("Please Select ECS City", strProductName)
            Return False
        End If

        ' The premium calculation runs last. If it succeeds, the function returns the True set
        ' earlier.
        If CalcModalPremium(True) = False Then Return False

    End Function


    Public Overrides Sub InsertProdToCombo()
        InsertIntoCombo(strProductName, dEBITotalFirstPrem, cmbPODPaymentMode.Text, dBasePremium1)
    End Sub

    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        ' Emptying the table leaves only the current illustration's row for the report to read.
        sarrdbsql(0) = "Delete * from DCActive"
        objDB.ExecuteNonSql(sarrdbsql)

        sarrdbsql(0) = "Insert into DCActive"
        ' Apostrophes in the names are doubled so they cannot end the SQL string literal.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & Replace(CStr(FirstName), "'", "''") & " " & Replace(CStr(LastName), "'", "''") & "','" & DateOfBirth & "','" _
                        & Age & "','" & Gender & "','" & cmbPODPaymentMode.Text.ToString() & "',"

        sarrdbsql(0) = sarrdbsql(0) & " '" & cmbPODTermofIllustration.Text & "','" & Double.Parse(Trim(cmbPODSumAssured.Text)) & "',"

        ' The DBR rider's cover equals the sum assured, and the DEB rider's cover is 10% of it.
        ' For example, 200000 gives 20000. An unchecked rider stores 0.
        sarrdbsql(0) = sarrdbsql(0) & " '" & IIf(chkDBRRider.Checked = True, "YES", "NO") & "','" & IIf(chkDEBRider.Checked = True, "YES", "NO") & "','" _
                     & IIf(chkDBRRider.Checked = True, Double.Parse(cmbPODSumAssured.Text), 0) & "','" _
                     & IIf(chkDEBRider.Checked = True, Double.Parse(cmbPODSumAssured.Text) * 0.1, 0) & "',"

        ' Service tax plus education cess is rounded to whole units with RoundCommon before it is
        ' stored.
        sarrdbsql(0) = sarrdbsql(0) & " '" & dBasePremium1 & "','" & dDeathRiderPremium & "','" & dRiderPremium & "','" _
                      & RoundCommon(CDec(dServiceTax + dEduCess), 0) & "','" _
                    & dEBINSAPCharges & "','" & dEBITotalFirstPrem & "',"

        sarrdbsql(0) = sarrdbsql(0) & " '" & dReducedPrem1 & "','" & dReducedPrem2 & "','" & HigherPremiumLevel1 & "','" & HigherPremiumLevel2 & "',"

        sarrdbsql(0) = sarrdbsql(0) & " '" & strProductCode & "','" & strProductName & "','" & strHeader & "','" _
            & iFPDFactor & "')"


        objDB.ExecuteNonSql(sarrdbsql)

    End Sub

    ''' <summary>
    ''' Rounds half away from zero by rounding the absolute value and then restoring the sign. For
    ''' example, -2.5 with 0 digits gives floor(3.0) = 3, so the result is -3. 1.245 with 2 digits
    ''' gives floor(125.0) / 100 = 1.25.
    ''' </summary>
    Public Shared Function RoundCommon(val As Decimal, digits As Integer) As Decimal
        Dim sign As Integer = Math.Sign(val)
        Dim roundFactor As Decimal = CType(Math.Pow(10, digits), Decimal)
        Dim temp As Decimal = Math.Floor(Math.Abs(val) * roundFactor + 0.5D)
        Return (sign * temp) / roundFactor
    End Function

    ''' <summary>Decimals RoundCommon keeps: Round rounds to whole rupees.</summary>
    Public Enum RoundOffType
        Round = 0
    End Enum

    Public Overrides Sub PopulateTerm()

        cmbPODTermofIllustration.Items.Clear()


        ' Adds at most one term: the years left to the maturity age, capped at the maximum term.
        ' For example, maturity 65, age 40 and maximum term 20 give 20. If the age is above the
        ' maximum, the list stays empty and validation rejects the missing term.
        If Age <= iMaxAge Then
            If iMaxMaturity - Age <= iMaxTerm Then
                cmbPODTermofIllustration.Items.Add(iMaxMaturity - Age)
            Else
                cmbPODTermofIllustration.Items.Add(iMaxTerm)
            End If
            cmbPODTermofIllustration.SelectedIndex = 0
        End If

    End Sub

End Class
