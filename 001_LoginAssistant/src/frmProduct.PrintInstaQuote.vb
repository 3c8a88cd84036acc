' Handles the print-quote button on the product form. It picks a report loader from the first
' product's name and starts it on a background thread, then validates the life-assured inputs. For
' each loaded product it copies the form's shared fields into the product and writes it into a
' DataSet seeded from an XML template. ADBBRECall hands that DataSet to an external rules engine
' through files and a batch process, and the engine's verdict in the form-level dtResult decides
' the next step: on PASS the products are stored as applicant records and the quote is generated,
' otherwise an error is shown. The report thread is joined before GeneratePQS, and ADBBRECall must
' run before dtResult is read.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Management
Imports System.Diagnostics
Imports LAProducts
Imports System.Xml


Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in this order: start the report loader, validate, clear Combo, build the
    ''' DataSet from the product table, check for an existing application number, call the rules
    ''' engine, then persist and generate on PASS. The method returns early without producing a
    ''' quote when a product fails validation or the user declines to overwrite.
    ''' </summary>
    Private Sub btnPrintInstaQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintInstaQuote.Click
        Dim dr As OleDbDataReader
        Dim getProdCnt As Object
        Dim ds As DataSet
        Dim objDBSql As DBSQL
        Dim iCor As New Logger
        Dim objProduct As Product
        Dim objIcare2 As Product
        Dim miDataHierarchy As System.Data.XmlReadMode
        Dim StrArray(1) As String
        Dim strProducts As String
        Dim FilePath As String
        Dim objCRV As CRV
        Dim thrdLoadReport As System.Threading.Thread
        Dim cmd As OleDbCommand
        Dim strTempProducts As String
        Dim blnFlag As Boolean
        ds = New DataSet

        objDBSql = New DBSQL()
        cmd = New OleDbCommand
        objCRV = New CRV

        ' The branches are tested top to bottom, so a name that appears in more than one list
        ' takes the first match. For example, a name listed both here and in the next ElseIf lists
        ' gets LoadPQSTRADComboReport. Any name not listed at all falls through to
        ' LoadPQSTRADReport.
        If (strFirstProductName = "Investshield Life New" Or strFirstProductName = "Investshield Cash Back" Or strFirstProductName = "LifeLink Super" Or strFirstProductName = "WealthAdvantage" Or strFirstProductName = "LifeLink Super Pension" Or strFirstProductName = "LifeTime Plus" Or strFirstProductName = "LifeTime Super" Or strFirstProductName = "LifeTime Super Pension" Or strFirstProductName = "Life Stage Assure Pension" Or strFirstProductName = "Elite Pension" Or strFirstProductName = "Elite Pension II" Or strFirstProductName = "Life Stage Pension Advantage" Or strFirstProductName = "LT Pension Maxima" Or strFirstProductName = "LifeTime Pension Maxima" Or strFirstProductName = "Assure Pension" Or strFirstProductName = "Premier Wealth" Or strFirstProductName = "Ace" Or strFirstProductName = "SmartKid Assure" Or strFirstProductName = "Assure Wealth" Or strFirstProductName = "Assure Wealth Plus" Or strFirstProductName = "Assure Wealth Super" Or strFirstProductName = "LifeStage Wealth" Or strFirstProductName = "LifeStage WealthII" Or strFirstProductName = "LifeStage Wealth II" Or strFirstProductName = "LifeLink Wealth SP" Or strFirstProductName = "LifeLink Pension SP" Or strFirstProductName = "Life Time Premier" Or strFirstProductName = "PinnacleII" Or strFirstProductName = "Pinnacle II" Or strFirstProductName = "SmartKid Premier" Or strFirstProductName = "Pinnacle Super" Or strFirstProductName = "Elite Life II" Or strFirstProductName = "Elite Wealth II" Or strFirstProductName = "Wealth Builder II" Or strFirstProductName = "Smart Life" Or strFirstProductName = "Systematic Retirement Solution" Or strFirstProductName = "Systematic Retirement Solution II" Or strFirstProductName = "Elite Retirement Solution" Or strFirstProductName = "Elite Retirement Solution II" Or strFirstProductName = "Shubh Life" Or strFirstProductName = "Guaranteed Wealth Protector" Or strFirstProductName = "Income Forever Solution" Or strFirstProductName = "Shubh Retirement" Or strFirstProductName = "Shubh Retirement SP" Or strFirstProductName = "Easy Retirement RP" Or strFirstProductName = "Easy Retirement SP" Or strFirstProductName = "Shubh Retirement SP1" Or strFirstProductName = "Family Income Solution Aggressive" Or strFirstProductName = "Family Income Solution Moderate" Or strFirstProductName = "Wealth Protection Solution Aggressive" Or strFirstProductName = "Wealth Protection Solution Moderate" Or strFirstProductName = "Family Income Solution II - Aggressive" Or strFirstProductName = "Grand Parent Gifting Solution - Moderate" Or strFirstProductName = "Grand Parent Gifting Solution - Aggressive" Or strFirstProductName = "Installment Based Savings Solution") Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSULIP1Report))
        ElseIf (strFirstProductName = "PremierLife Gold" Or strFirstProductName = "SmartKid New ULRP" Or strFirstProductName = "SmartKid New ULSP" Or strFirstProductName = "Life Stage RP" Or strFirstProductName = "Life Time Gold" Or strFirstProductName = "LifeTime Maxima" Or strFirstProductName = "Premier Life Pension" Or strFirstProductName = "Life Stage Pension" Or strFirstProductName = "Life Stage Assure" Or strFirstProductName = "SecureSave" Or strFirstProductName = "Assure Life" Or strFirstProductName = "Pinnacle" Or strFirstProductName = "SmartKid Maxima") Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSULIP2Report))
        ElseIf strFirstProductName = "MediAssure" Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSMAReport))
        ElseIf strFirstProductName = "Retirement Income Solution" Or strFirstProductName = "Crorepati Solution" Or strFirstProductName = "Family Income Solution Conservative" Or strFirstProductName = "Wealth Protection Solution Conservative" Or strFirstProductName = "Retirement Income Solution II" Or strFirstProductName = "Early Cash Solution" Or strFirstProductName = "Cash Rich Wealth Solution" Or strFirstProductName = "Young Genius" Or strFirstProductName = "Retirement Income Solution III" Or strFirstProductName = "Retirement Income Solution IV" Or strFirstProductName = "Grand Parent Gifting Solution - Conservative" Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSTRADComboReport))
        ElseIf strFirstProductName = "Retirement Benefit Solution" Or strFirstProductName = "Retirement Income Solution" Or strFirstProductName = "Crorepati Solution" Or strFirstProductName = "Retirement Income Solution II" Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSULIPTRADComboReport))
        ElseIf strFirstProductName = "Systematic Income Solution" Or strFirstProductName = "Tax Free Income Solution" Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSULIP1ReportMWB))
        ElseIf strFirstProductName = "Shubh Vivah Solution" Or strFirstProductName = "Premium Guarantee Retirement Solution" Then
            ' Product.Prod_count1 is read through the type name, so it is shared rather than per
            ' product. A value of zero selects the combo report, and any other value selects the
            ' MWB loader.
            If Product.Prod_count1 = 0 Then
                thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSULIPTRADComboReport))
            Else
                thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSULIP1ReportMWB))
            End If
        ElseIf strFirstProductName = "iCare II" Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSICAREReport))
        ElseIf strFirstProductName = "Health Protector" Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSHPReport))
        ElseIf strFirstProductName = "Immediate Annuity" Then
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSIAReport))
        Else
            thrdLoadReport = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf objCRV.LoadPQSTRADReport))
        End If
        ' The report is started before validation so that loading overlaps with the input checks
        ' and the rules-engine call; the Join further down waits for it.
        thrdLoadReport.Start()
        ' Work continues only when ValidateBasicInput returns False and Validate_LA returns True.
        ' VB's And evaluates both calls even when the first already decides the result.
        If ValidateBasicInput() = False And Validate_LA() = True Then
            ' Clears the Combo table so that InsertProdToCombo in the loop below rebuilds it from
            ' this run's products alone.
            StrArray(0) = "Delete * from Combo"
            objDBSql.ExecuteNonSql(StrArray)
            Dim iResult As Short
            iResult = 2
            If iResult >= 2 Then
                objFirstProduct.Combo = True
            Else
                objFirstProduct.Combo = False
            End If
            ' The template XML in the working folder gives ds its schema and starting rows, and
            ' each WriteApplicantData or WriteProductData call below adds to it.
            FilePath = dbUtility.getWorkingFolderPath() & "Sample.xml"
            miDataHierarchy = ds.ReadXml(FilePath)
            ' Selects the products flagged as loaded, in sequence order. Column 1 is the product
            ' name given to getObject, and column 3 is a 1-based number that chooses where the
            ' product's data is written.
            cmd.CommandText = "Select * from Product where ProductAlreadyLoaded = True ORDER BY ProductSequence"
            cmd.CommandType = CommandType.Text
            cmd.Connection = cn
            dr = cmd.ExecuteReader
            While dr.Read()
                ' getObject returns Nothing for a name it cannot resolve. Such rows only bump the
                ' counter and are otherwise skipped.
                objProduct = getObject(dr(1), "", strProducts)
                If objProduct Is Nothing Then
                    getProdCnt = getProdCnt + 1
                Else

                    ' Copies the same application fields from the form into every product. An
                    ' empty collected-premium box becomes 0, while non-numeric text makes
                    ' Convert.ToInt64 throw.
                    objProduct.AppNo = txtLAApplicationNo.Text
                    objProduct.IncomeProof = cmbLAIncomeProof.Text
                    objProduct.AddressPhotoProof = cmbLAAddressProof.Text
                    objProduct.IdentityProof = cmbLAIdentityProof.Text
                    objProduct.IsSignedBI = chkLAEBIProofProvided.Checked
                    objProduct.MicrCode = txtLAMICRCode.Text
                    objProduct.PinCode = txtLAPinCode.Text
                    objProduct.IsHtWtSubmitted = chkLAHtWt.Checked
                    objProduct.IsNomPropAppointee = chkLANomProposerAppointee.Checked
                    objProduct.IsPan = ChkPan.Checked
                    objProduct.IsForm60 = chkFrm60.Checked
                    objProduct.IsPanDeclarationNRI = ChkNRI.Checked
                    objProduct.PayModeFPD = cmbLAPayModeFPD.Text
                    objProduct.TotalFPD = Convert.ToInt64(IIf(txtLACollectedFirstPremium.Text = "", 0, txtLACollectedFirstPremium.Text))

                    ' A product that fails its own validation closes the reader and ends the print
                    ' at once, before anything is sent to the rules engine.
                    If Not objProduct.ValidateInputData() Then
                        dr.Close()
                        Return
                    End If


                    ' When the product carries the companion icare2A, the companion is validated
                    ' first. It then takes its application number from its own text box and every
                    ' other field from the shared controls, and is written into slot 0 and 1 of
                    ' ds.
                    If objProduct.IsIcareII Then
                        objIcare2 = icare2A
                        With objIcare2
                            If Not .ValidateInputData() Then
                                Return
                            End If
                            CType(icare2A, Product).AppNo = txtIcareIIAppNo.Text
                            CType(icare2A, Product).IncomeProof = cmbLAIncomeProof.Text
                            CType(icare2A, Product).AddressPhotoProof = cmbLAAddressProof.Text
                            CType(icare2A, Product).IdentityProof = cmbLAIdentityProof.Text
                            CType(icare2A, Product).IsSignedBI = chkLAEBIProofProvided.Checked
                            CType(icare2A, Product).MicrCode = txtLAMICRCode.Text
                            CType(icare2A, Product).PinCode = txtLAPinCode.Text
                            CType(icare2A, Product).IsHtWtSubmitted = chkLAHtWt.Checked
                            CType(icare2A, Product).IsNomPropAppointee = chkLANomProposerAppointee.Checked
                            CType(icare2A, Product).IsPan = ChkPan.Checked
                            CType(icare2A, Product).IsForm60 = chkFrm60.Checked
                            CType(icare2A, Product).IsPanDeclarationNRI = ChkNRI.Checked
                            CType(icare2A, Product).PayModeFPD = cmbLAPayModeFPD.Text
                            CType(icare2A, Product).TotalFPD = Convert.ToInt64(IIf(txtLACollectedFirstPremium.Text = "", 0, txtLACollectedFirstPremium.Text))
                            .WriteProductData(ds, 0, 1)
                        End With
                    End If

                    ' strProducts holds only a comma plus the current name, not a running list,
                    ' and it is passed back to getObject on the next row.
                    strProducts = "," & dr(1)
                    objProduct.InsertProdToCombo()
                    ' A product whose column 3 is 1 writes the applicant data once plus its
                    ' product data at 0 and 1. Any other value n writes at n-1 and n; for example,
                    ' 3 gives WriteProductData(ds, 2, 3).
                    If dr(3) = 1 Then
                        objProduct.WriteApplicantData(ds)
                        objProduct.WriteProductData(ds, 0, 1)
                    Else
                        objProduct.WriteProductData(ds, Int32.Parse(dr(3)) - 1, Int32.Parse(dr(3)))
                    End If
                End If
            End While
            dr.Close()
            ' The lookup uses the application number of the last product the loop resolved, with
            ' single quotes doubled for the SQL literal. If the number already exists the user
            ' either confirms the overwrite or abandons the print. Otherwise the state of every
            ' product-detail row is reset to 0.
            If objDBSql.ExecuteSQLQuery("select * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '" & Replace(CStr(objProduct.AppNo), "'", "''") & "'", DBSQL.ReturnType.Boolean) Then
                If MessageBox.Show("Application form no already exists. Do you want to overwrite? ", "Login Assistant", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Return
                End If
            Else
                objDBSql.ExecuteSQLQuery("update PQS_LA_PRODUCT_DETAILS set state = 0", DBSQL.ReturnType.Boolean)
            End If
            objDBSql = Nothing
            ' The wait cursor covers the rules-engine run, which blocks the UI thread until the
            ' external process exits.
            Me.Cursor = Cursors.WaitCursor
            blnFlag = False
            If blnFlag Then
            Else
                ' ADBBRECall writes ds out, runs the engine and fills dtResult, and it disposes ds
                ' in the process.
                ADBBRECall(ds)
            End If
            ' In the first row of dtResult's first table, column 0 holds the verdict, compared
            ' case-insensitively against PASS, and column 1 holds the status text that is logged
            ' when the verdict is anything else.
            If dtResult.Tables(0).Rows(0).Item(0).ToString.ToUpper = "PASS" Then
                ' Reuses the same command and connection for a second pass over the same products,
                ' this time storing them as applicant records instead of writing XML.
                cmd.CommandText = "Select * from Product where ProductAlreadyLoaded = True ORDER BY ProductSequence"
                Dim drcombo As OleDbDataReader
                drcombo = cmd.ExecuteReader
                While drcombo.Read()
                    ' strTempProducts grows as ",A,B,C". The Remove(0, 1) after the loop drops the
                    ' leading comma, giving "A,B,C" for GeneratePQS.
                    strTempProducts = strTempProducts & "," & drcombo(1)
                    objProduct = getObject(drcombo(1), "", strProducts)
                    If objProduct Is Nothing Then
                        getProdCnt = getProdCnt + 1
                    Else

                        objProduct.AppNo = txtLAApplicationNo.Text
                        objProduct.IncomeProof = cmbLAIncomeProof.Text
                        objProduct.AddressPhotoProof = cmbLAAddressProof.Text
                        objProduct.IdentityProof = cmbLAIdentityProof.Text
                        objProduct.IsSignedBI = chkLAEBIProofProvided.Checked
                        objProduct.MicrCode = txtLAMICRCode.Text
                        objProduct.PinCode = txtLAPinCode.Text
                        objProduct.IsHtWtSubmitted = chkLAHtWt.Checked
                        objProduct.IsNomPropAppointee = chkLANomProposerAppointee.Checked
                        objProduct.IsPan = ChkPan.Checked
                        objProduct.IsForm60 = chkFrm60.Checked
                        objProduct.IsPanDeclarationNRI = ChkNRI.Checked
                        objProduct.PayModeFPD = cmbLAPayModeFPD.Text
                        objProduct.TotalFPD = Convert.ToInt64(IIf(txtLACollectedFirstPremium.Text = "", 0, txtLACollectedFirstPremium.Text))


                        If objProduct.IsIcareII Then
                            CType(icare2A, Product).AppNo = txtIcareIIAppNo.Text
                            CType(icare2A, Product).IncomeProof = cmbLAIncomeProof.Text
                            CType(icare2A, Product).AddressPhotoProof = cmbLAAddressProof.Text
                            CType(icare2A, Product).IdentityProof = cmbLAIdentityProof.Text
                            CType(icare2A, Product).IsSignedBI = chkLAEBIProofProvided.Checked
                            CType(icare2A, Product).MicrCode = txtLAMICRCode.Text
                            CType(icare2A, Product).PinCode = txtLAPinCode.Text
                            CType(icare2A, Product).IsHtWtSubmitted = chkLAHtWt.Checked
                            CType(icare2A, Product).IsNomPropAppointee = chkLANomProposerAppointee.Checked
                            CType(icare2A, Product).IsPan = ChkPan.Checked
                            CType(icare2A, Product).IsForm60 = chkFrm60.Checked
                            CType(icare2A, Product).IsPanDeclarationNRI = ChkNRI.Checked
                            CType(icare2A, Product).PayModeFPD = cmbLAPayModeFPD.Text
                            CType(icare2A, Product).TotalFPD = Convert.ToInt64(IIf(txtLACollectedFirstPremium.Text = "", 0, txtLACollectedFirstPremium.Text))
                        End If

                        ' This branch follows the same 1-based column-3 rule. The first product
                        ' and its companion are inserted with index 1, and every other product
                        ' passes its own number.
                        If drcombo(3) = 1 Then
                            objProduct.InsertApplicantData("PQS", 1)
                            If objProduct.IsIcareII Then
                                objIcare2.InsertApplicantData("PQS", 1)
                            End If
                        Else
                            objProduct.InsertApplicantData("PQS", Int32.Parse(drcombo(3)))
                        End If
                    End If
                End While
                strTempProducts = strTempProducts.Remove(0, 1)
                drcombo.Close()
                cmd.Dispose()
                ' Join blocks until the report loader started on objCRV has finished, so
                ' GeneratePQS runs on the same objCRV only after its report is loaded.
                thrdLoadReport.Join()
                ' Passes the last product's application number, the comma-separated product names,
                ' the companion flag and the companion's own application number.
                objCRV.GeneratePQS(CStr(objProduct.AppNo), strTempProducts, objProduct.IsIcareII, txtIcareIIAppNo.Text)
            Else
                Logger.WriteString("BRE Status : " & dtResult.Tables(0).Rows(0).Item(1).ToString)
                MessageBox.Show("Please contact administrator(BRE).", "BRE ERROR")
            End If

            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Talks to the rules engine only through files: it writes the DataSet as XML into the engine's
    ''' input folder, runs a batch file hidden with the argument PQS and waits, then reads the
    ''' engine's status file into the form-level dtResult. No return value is set, so callers read
    ''' dtResult instead. A failed write or a failed read shows a message and exits early.
    ''' </summary>
    Private Function ADBBRECall(ByRef dt As DataSet) As Object
        Dim objProcess As Process
        Try
            dt.WriteXml("C:\Blaze\Advisor61\Sample.xml")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Please contact local IT to give rights on C:\Blaze and c:\Program Files\LoginAssistant\", "Rights Issue")
            Exit Function
        Finally
            ' The Finally block disposes the caller's DataSet whether or not the write succeeded,
            ' so ds should not be used again after this call.
            dt.Dispose()
        End Try
        objProcess = New Process
        objProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        ' The batch file is started through the shell with its own working directory. WaitForExit
        ' then blocks the UI thread with no timeout until the engine finishes.
        objProcess.StartInfo.UseShellExecute = True
        objProcess.StartInfo.WorkingDirectory = "C:\Blaze\OfflineDeployment"
        objProcess.StartInfo.FileName = "Run.bat"
        objProcess.StartInfo.Arguments = "PQS"
        objProcess.Start()
        objProcess.WaitForExit()
        objProcess.Dispose()
        Try
            Dim result As XmlReadMode
            ' Any exception while reading the status file ends up here and is reported to the user
            ' as a missing-runtime problem.
            result = dtResult.ReadXml("C:\Blaze\Advisor61\STATUS.xml")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Please contact local IT and install Java 1.5.", "Java Not Installed")
            Exit Function
        Finally
        End Try
    End Function

    ''' <summary>
    ''' The body is empty, so a call does nothing with dt and returns False, the default for
    ''' Boolean.
    ''' </summary>
    Private Function WebBRECall(ByRef dt As DataSet) As Boolean


    End Function

End Class
