' Merges PDF files into one document, deletes files, computes and validates premium inputs for one
' plan, and handles form events. Every change to an LA section control goes through
' ChangeInLASection, which refreshes the LA details and passes them on to all products.
' UpdateLASection loads stored values into those controls and then disables them. Two radio
' buttons switch between the fund panels and fill or empty the related combo lists. The Pan, Form
' 60 and NRI checkboxes turn on only for large first premiums paid by the first pay mode, and at
' most one of their flags stays set.
Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports System.Xml
Imports Microsoft.VisualBasic
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Microsoft.Office.Interop

Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product

    ''' <summary>
    ''' Deletes only when the array holds more than one path, so a one-element array leaves its file
    ''' in place; paths that do not exist are skipped. Always returns True, so the result cannot
    ''' show whether anything was deleted.
    ''' </summary>
    Public Function DeleteFiles(ByVal FilesToDelete() As String) As Boolean

        Dim end_cnt As Integer = 0
        end_cnt = FilesToDelete.Length
        Dim filename = ""
        Dim cnt As Integer = 0
        If end_cnt > 1 Then
            For i As Integer = 0 To end_cnt - 1

                filename = FilesToDelete(i).ToString
                If File.Exists(filename) Then
                    File.Delete(filename)
                End If
            Next
        End If
        Return True

    End Function
    ''' <summary>
    ''' Copies every page of each input file, in array order, into a new PDF at outputPath and
    ''' returns that path. It merges only when two or more files are given; otherwise it creates
    ''' nothing and returns an empty string. For example, inputs of 3 and 2 pages give a 5-page
    ''' output.
    ''' </summary>
    Public Function MergePdfFiles(ByVal pdfFiles() As String, ByVal outputPath As String) As String
        Dim strResult As String = ""
        Dim intPdfFilesCount As Integer = 0
        Dim intCurrentPage As Integer = 0
        Dim strCurrentPdf As String = String.Empty
        Dim rdrCurrent As PdfReader = Nothing
        Dim intNumberOfPages As Integer = 0
        Dim docOutput As Document = Nothing

        Dim writer As PdfWriter = Nothing
        Dim pdfContent As PdfContentByte = Nothing
        Dim pageCurrent As PdfImportedPage = Nothing
        Dim intRotation As Integer = 0

        Try
            intPdfFilesCount = pdfFiles.Length
            If intPdfFilesCount > 1 Then

                ' intCurrentPage indexes files, not pages; it starts at 0, so the first reader
                ' opens the first file and its first page sets the initial page size.
                strCurrentPdf = pdfFiles(intCurrentPage)
                rdrCurrent = New PdfReader(strCurrentPdf)
                intNumberOfPages = rdrCurrent.NumberOfPages
                docOutput = New Document(rdrCurrent.GetPageSizeWithRotation(1), 18, 18, 18, 18)
                ' FileMode.Create overwrites any existing file at outputPath.
                writer = PdfWriter.GetInstance(docOutput, New FileStream(outputPath, FileMode.Create))


                ' Metadata is set before Open, because iTextSharp writes document info only when
                ' it is added before the document is opened.
                With docOutput
                    .AddAuthor("Your name here")
                    .AddCreationDate()
                    .AddCreator("Your program name here")
                    .AddSubject("Whatever subject you want to give it")
                    .AddTitle(Path.GetFileNameWithoutExtension(outputPath))
                    .AddKeywords("Report, Merged PDF, " + Path.GetFileName(outputPath))


                    .Open()
                End With

                pdfContent = writer.DirectContent


                Do While intCurrentPage < intPdfFilesCount

                    ' Reader page numbers are 1-based, hence intPage + 1 on every reader call.
                    For intPage As Integer = 0 To intNumberOfPages - 1

                        ' The page size must be set before NewPage so that each output page takes
                        ' the size of the source page it receives.
                        docOutput.SetPageSize(rdrCurrent.GetPageSizeWithRotation(intPage + 1))
                        intRotation = rdrCurrent.GetPageRotation(intPage + 1)
                        docOutput.NewPage()
                        pageCurrent = writer.GetImportedPage(rdrCurrent, intPage + 1)


                        ' Pages rotated 90 or 270 degrees are drawn with a rotation matrix so
                        ' their content stands upright on the rotated page size; all other pages
                        ' are copied unchanged.
                        If intRotation = 90 Then
                            pdfContent.AddTemplate(pageCurrent, 0, -1, 1, 0, 0, _
                            rdrCurrent.GetPageSizeWithRotation(intPage + 1).Height)
                        ElseIf intRotation = 270 Then
                            pdfContent.AddTemplate(pageCurrent, 0, 1, -1, 0, _
                            rdrCurrent.GetPageSizeWithRotation(intPage + 1).Width + 60, -30)
                        Else
                            pdfContent.AddTemplate(pageCurrent, 1, 0, 0, 1, 0, 0)
                        End If


                    Next

                    intCurrentPage += 1
                    ' The next reader is opened only while files remain; the last reader stays
                    ' open until after the document is closed below.
                    If intCurrentPage < intPdfFilesCount Then
                        ' FreeReader releases the writer's data for this reader before the reader
                        ' is closed and replaced.
                        writer.FreeReader(rdrCurrent)
                        rdrCurrent.Close()
                        rdrCurrent = Nothing
                        strCurrentPdf = pdfFiles(intCurrentPage)
                        rdrCurrent = New PdfReader(strCurrentPdf)
                        intNumberOfPages = rdrCurrent.NumberOfPages
                    End If

                Loop


                docOutput.Close()
                rdrCurrent.Close()
                strResult = outputPath
            End If
        Catch ex As Exception
            ' Each cleanup step has its own Try, so a failure in one still lets the others run.
            ' The partly written output is deleted, and only the original message is thrown again.
            Try
                If docOutput IsNot Nothing Then docOutput.Close()
            Catch
            End Try
            Try
                If rdrCurrent IsNot Nothing Then rdrCurrent.Close()
            Catch
            End Try
            Try
                If writer IsNot Nothing AndAlso File.Exists(outputPath) Then File.Delete(outputPath)
            Catch
            End Try
            Throw New Exception(ex.Message)
        End Try
        Return strResult
    End Function
    ''' <summary>
    ''' Runs CalculateComboPremium first so txtModalPremium holds the current premium.
    ''' Convert.ToInt64 throws if that text is not a whole number.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, Convert.ToInt64(txtModalPremium.Text), "Yearly", Convert.ToInt64(txtModalPremium.Text))
    End Sub
    ''' <summary>
    ''' Parses the trimmed XML text into a DataSet and infers the schema from the data. XmlResolver
    ''' is Nothing, so external resources are not resolved. Returns Nothing when parsing fails.
    ''' </summary>
    Function create_dataSet(ByVal str As StringBuilder) As DataSet
        Dim ds As New DataSet
        Dim reader As XmlTextReader = New XmlTextReader(New StringReader(str.ToString.Trim))
        reader.XmlResolver = Nothing
        Try
            ds.ReadXml(reader, XmlReadMode.Auto)
            create_dataSet = ds
        Catch ex As Exception
            ds = Nothing
            create_dataSet = ds
        End Try
    End Function
    ''' <summary>
    ''' Frequency 0 keeps the amount, 1 doubles it, and any other value multiplies it by 12; for
    ''' example, 1000 at frequency 2 gives 12000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double

        If iPremFrequency_GSIP = "0" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If

    End Function
    ''' <summary>
    ''' Removes every row of the GSIP table and returns False only if the command throws.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        ClearGSIP = True
        Dim sSQL(1) As String
        Try
            sSQL(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(sSQL)
        Catch ex As Exception
            ClearGSIP = False
        End Try
    End Function
    ''' <summary>
    ''' Returns every failed rule as one string of messages separated by semicolons; an empty string
    ''' means the inputs passed.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim sbValidationMessage As New StringBuilder("")
        Dim IsValidInput As Boolean = True
        If Not objTradInput.PremiumPaymentTerm = 7 And Not objTradInput.PremiumPaymentTerm = 10 Then
            sbValidationMessage.Append("Premium Payment Term should be either 7 or 10 years; ")
            IsValidInput = False
        End If
        'Term of Contract - 15 or 20 yrs
        'PPT - 7 yrs & PT - 15 yrs
        'PPT - 10 yrs & PT - 20 yrs

        If objTradInput.PremiumPaymentTerm = 7 And Not objTradInput.Term = 15 Then
            IsValidInput = False
            sbValidationMessage.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And Not objTradInput.Term = 20 Then
            IsValidInput = False
            sbValidationMessage.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf Not objTradInput.Term = 20 And Not objTradInput.Term = 15 Then
            IsValidInput = False
            sbValidationMessage.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            IsValidInput = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            IsValidInput = True
        End If


        ' Age must be between 0 and 60, and age plus term must reach 18; for example, age 2 with
        ' term 15 gives 17 and fails.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                IsValidInput = False
                sbValidationMessage.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            IsValidInput = False
            sbValidationMessage.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            IsValidInput = False
            sbValidationMessage.Append("Annual Premium cannot be less then 12000; ")
        End If

        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And IsValidInput = True Then
            IsValidInput = False
            sbValidationMessage.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' Runs only if every earlier rule passed. For example, payment term 7, term 15, age 30 and
        ' premium 15000 clear the 12000 floor, then fail here against 18000.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And IsValidInput = True Then
            IsValidInput = False
            sbValidationMessage.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' Death benefit must equal annual premium times payment term exactly; for example, 18000
        ' over 7 years needs 126000.
        If Not objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm = objTradInput.DeathBenefit Then
            IsValidInput = False
            sbValidationMessage.Append("Invalid Death Benefit; ")
        End If

        Return sbValidationMessage.ToString()
    End Function

    'Shifting of code in LA Section change
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Copies the stored LA values into the controls and disables them. Setting a combo's
    ''' SelectedIndex to a different value raises SelectedIndexChanged, which runs
    ''' ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub


    ''' <summary>
    ''' Validates and allocates only after both LoadComplete and LoadEXE are set, so changes made
    ''' during loading do nothing here.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If


    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    ''' <summary>
    ''' Empties the fund lists and fund name that the other radio button's handler fills.
    ''' </summary>
    Private Sub RdbFundAllc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbFundAllc.CheckedChanged

        PnlATPATS.Visible = False
        PnlFundAllc.Visible = True
        cmbFunds.Items.Clear()
        txtFundName.Text = ""
        CmbAtpFund.Items.Clear()
        CmbTransferMonth.Items.Clear()

    End Sub

    Private Sub cmbFunds_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged

        txtFundName.Text = cmbFunds.Text
    End Sub

    ''' <summary>
    ''' Items are added to the lists, not replaced. Each list gets at least one item before its
    ''' SelectedIndex is set to 0, so that assignment stays in range.
    ''' </summary>
    Private Sub RdbATPATS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbATPATS.CheckedChanged
        PnlATPATS.Visible = True
        PnlFundAllc.Visible = False

        cmbFunds.Items.Add("Income Fund")

        CmbAtpFund.Items.Add("Bluechip Fund")
        CmbAtpFund.Items.Add("Multicapgrowth Fund")
        CmbAtpFund.Items.Add("Maximiser V")
        CmbAtpFund.Items.Add("Opportunities Fund")


        CmbTransferMonth.Items.Add("1")
        CmbTransferMonth.Items.Add("15")

        txtFRDGrowth.Text = Convert.ToString(0)
        txtFRDMultiplier.Text = Convert.ToString(0)
        txtFRDRICH.Text = Convert.ToString(0)


        txtFRDFlexiBal.Text = Convert.ToString(0)
        txtFRDBalance.Text = Convert.ToString(0)
        txtFRDProtecter.Text = Convert.ToString(0)
        txtFRDPreserver.Text = Convert.ToString(0)
        txtFRDRGFFund5.Text = Convert.ToString(0)
        txtFRDRGFFund10.Text = Convert.ToString(0)
        txtFRDMaxV.Text = Convert.ToString(0)

        CmbAtpFund.SelectedIndex = 0
        cmbFunds.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
    End Sub
    Public Overrides Sub MaritalChange()
    End Sub
    Private Sub txtModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Replaces empty text with 0. The assignment raises TextChanged again, but the text is
        ' then no longer empty, so the handler does not repeat.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' A True result from onlynumber marks the key as handled, so it is not entered into the
        ' box.
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is empty. With pay mode index 0 and a total of 45000 or more
    ''' (for example 50000), the three checkboxes turn on. Otherwise (for example 40000) they turn
    ''' off and their flags are cleared. AndAlso makes TotalFPD parse only when index 0 is selected.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting one of the three flags clears the other two, so at most one of Pan, Form 60 and NRI
    ''' stays set.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
End Class
