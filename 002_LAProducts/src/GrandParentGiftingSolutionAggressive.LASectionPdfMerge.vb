' Merges PDF files into one output file with iTextSharp and deletes file lists, and also covers
' the GSIP product form's input checks and premium scaling, combo insertion, XML-to-DataSet
' loading, life-assured (LA) section syncing through shared Common values, fund-option panels and
' PAN/Form 60/NRI checkbox rules. MergePdfFiles opens one PdfReader at a time and copies each of
' its pages onto a single Document through the writer's direct content. The LA change handlers all
' go through ChangeInLASection, while UpdateLASection pulls the shared values back and locks the
' controls. The PAN checkboxes are gated by Enable_PAn and kept mutually exclusive by their own
' handlers.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class GrandParentGiftingSolutionAggressive : Inherits Product

#Region " Merge Pdf Files"
    ''' <summary>
    ''' Returns outputPath once the merge has succeeded. With fewer than two paths nothing is read
    ''' or written and an empty string comes back. On any failure the partial output is removed and
    ''' the error is rethrown.
    ''' </summary>
    Public Function MergePdfFiles(ByVal pdfFiles() As String, ByVal outputPath As String) As String
        Dim Document As Document
        Dim Reader As PdfReader
        Dim TotalPages As Integer
        Dim iCount As Integer
        Dim pdfContentByte As PdfContentByte = Nothing
        Dim Page As PdfImportedPage
        Dim PdfWriter As PdfWriter = Nothing
        Dim PageNumber As Integer
        Dim strFileName As String = String.Empty
        Dim pfrReader As PdfReader = Nothing
        Dim iPageCount As Integer = 0
        Dim dcument As Document = Nothing
        Dim objPage As PdfImportedPage = Nothing
        Dim lRotation As Integer = 0
        Dim result As String = ""
        Dim nCount As Integer = 0
        Try

            ' iCount indexes pdfFiles and only moves forward once every page of the current reader
            ' has been copied.
            iCount = 0

            'Filter the total number of pdf files to be merged
            nCount = pdfFiles.Length


            'Loop till the last file
            If nCount > 1 Then
                'Get the name of file to be merged.
                strFileName = pdfFiles(iCount)


                'Instatace a PDFReaders object to read the file
                pfrReader = New PdfReader(strFileName)

                'Read total number of pages of the file
                iPageCount = pfrReader.NumberOfPages

                'Instatace a Document object to merge the files
                dcument = New Document(pfrReader.GetPageSizeWithRotation(1), 18, 18, 18, 18)

                'Instatace the PDF Writer object to finally combine the selected files in to a destination file. This file will be returned as output the function. In most of the cases you will have to save the document.
                PdfWriter = PdfWriter.GetInstance(dcument, New FileStream(outputPath, FileMode.Create))

                'Try to opent the document
                With dcument
                    ' Metadata has to be set before Open, because iTextSharp writes the document
                    ' info when the document is opened.
                    .AddAuthor("Your name here")
                    .AddCreationDate()
                    .AddCreator("Your program name here")
                    .AddSubject("Whatever subject you want to give it")
                    .AddTitle(System.IO.Path.GetFileNameWithoutExtension(outputPath))

                    .AddKeywords("Report, Merged PDF, " & System.IO.Path.GetFileName(outputPath))
                    .Open()
                End With

                'Instantiate a PdfContentByte object.
                pdfContentByte = PdfWriter.DirectContent

                'Loop through the number of pages and set page orientation. Note that this sample does not explain how to merge Excle or Word or HTML document to PDF. That is another can of fish.
                While iCount < nCount
                    ' PageNumber is reset for each file because iText page numbers start at 1 in
                    ' every reader.
                    PageNumber = 0
                    While PageNumber < iPageCount
                        'Increment the current page count
                        PageNumber += 1

                        'Set page size of the destination file.
                        dcument.SetPageSize(pfrReader.GetPageSizeWithRotation(PageNumber))
                        ' The first page's size was taken when the Document was built. SetPageSize
                        ' above takes effect on the page that NewPage starts next, so each output
                        ' page gets its own source page's size.
                        lRotation = pfrReader.GetPageRotation(PageNumber)

                        'Add a new page so that the original page is not overwritten
                        dcument.NewPage()

                        'Get the page to be written
                        objPage = PdfWriter.GetImportedPage(pfrReader, PageNumber)

                        'Check if the page needs to be rotated
                        If lRotation = 90 Then
                            ' The matrix (0,-1,1,0) with an offset of the rotated height turns the
                            ' unrotated content upright. For a 595x842 page rotated 90, the
                            ' rotated size is 842x595, so x' = y and y' = 595 - x, which fits the
                            ' 842x595 page.
                            pdfContentByte.AddTemplate(objPage, 0, -1, 1, 0, 0, pfrReader.GetPageSizeWithRotation(PageNumber).Height)
                        ElseIf lRotation = 270 Then
                            pdfContentByte.AddTemplate(objPage, 0, 1, -1, 0, pfrReader.GetPageSizeWithRotation(PageNumber).Width + 60, -30)
                        Else

                            ' Pages with any other rotation, such as 0 or 180, are placed with the
                            ' identity matrix at the origin.
                            pdfContentByte.AddTemplate(objPage, 1, 0, 0, 1, 0, 0)

                        End If
                    End While

                    'Increment the file counter because current file has been merged successfully. If this is the last file then the while loop exits else the next file is read and merged.
                    iCount += 1
                    ' A new reader is opened only while files remain, so the last reader is still
                    ' open when the document is closed below.
                    If iCount < nCount Then
                        ' FreeReader hands the writer's data for this reader over to the output
                        ' before the reader is closed. Closing the reader first would leave the
                        ' writer unable to finish its imported pages.
                        PdfWriter.FreeReader(pfrReader)
                        pfrReader.Close()
                        pfrReader = Nothing
                        strFileName = pdfFiles(iCount)
                        pfrReader = New PdfReader(strFileName)
                        iPageCount = pfrReader.NumberOfPages
                    End If
                End While

                'Finally close the document to release the locks on the source and target files.
                dcument.Close()
                ' The document is closed before the last reader, because closing it writes out the
                ' pages still imported from that reader.
                pfrReader.Close()

                ' Reached only after every file has been merged.
                result = outputPath

            End If

            Return result

        Catch ex As Exception
            ' Each cleanup step has its own Try, so a failure in one still lets the others run.
            Try
                If dcument IsNot Nothing Then dcument.Close()
            Catch
            End Try
            Try
                If pfrReader IsNot Nothing Then pfrReader.Close()
            Catch
            End Try
            Try
                ' Deletion is tied to PdfWriter having been created, since that is when the
                ' FileStream has already created or truncated the output file.
                If PdfWriter IsNot Nothing AndAlso File.Exists(outputPath) Then File.Delete(outputPath)
            Catch
            End Try
            ' Callers receive a plain Exception that carries only the original message.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each listed path that exists, but only when more than one path is given. It returns
    ''' True in every case, whether or not anything was deleted.
    ''' </summary>
    Public Function DeleteFiles(ByVal FilesToDelete() As String) As Boolean

        Dim Files As Integer = 0
        Files = FilesToDelete.Length
        Dim strFile As String = ""
        Dim selectedFilesCount As Integer = 0


        If Files > 1 Then
            Dim indx As Integer = 0
            For indx = 0 To Files - 1
                strFile = FilesToDelete(indx).ToString()
                If System.IO.File.Exists(strFile) Then
                    System.IO.File.Delete(strFile)
                End If
            Next indx
        End If
        Return True


    End Function
#End Region

    ''' <summary>
    ''' CalculateComboPremium runs before the modal premium text is read. That text is parsed as
    ''' Int64 and narrowed to Integer, so decimal or non-numeric text throws FormatException and
    ''' values above Integer.MaxValue throw OverflowException.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, CInt(System.Convert.ToInt64(Me.txtModalPremium.Text)), "Yearly", CInt(System.Convert.ToInt64(Me.txtModalPremium.Text)))
    End Sub

    ''' <summary>
    ''' Builds a DataSet from trimmed XML, with ReadXml inferring the schema in Auto mode. Any parse
    ''' failure returns Nothing, so callers must check for it.
    ''' </summary>
    Public Function create_dataSet(ByVal str As System.Text.StringBuilder) As System.Data.DataSet
        Dim ds As New System.Data.DataSet
        Dim reader As New System.Xml.XmlTextReader(New IO.StringReader(str.ToString.Trim))
        ' With no XmlResolver, external DTDs and entities referenced by the XML are not fetched.
        reader.XmlResolver = Nothing
        Try
            ds.ReadXml(reader, data.XmlReadMode.Auto)
            Return ds
        Catch ex As Exception
            ds = Nothing
            Return ds
        End Try
    End Function

#Region " GSIP : Prem Calculation "

    'function used to calculate annual premium based on the pay mode selected
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double

        ' The Integer frequency is compared with string literals through VB's implicit conversion.
        ' A frequency of 0 keeps the amount, 1 doubles it, and any other value multiplies by 12,
        ' so 1000 at frequency 2 gives 12000.
        If iPremFrequency_GSIP = "0" Then
            Return dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            Return dAnnualPremium_GSIP * 2
        Else
            Return dAnnualPremium_GSIP * 12
        End If

    End Function

    'funcitno which deletes the values inserted in calc tables, if the user de-selectst the product
    Public Function ClearGSIP() As Boolean
        ' Reports False only when the delete call throws.
        Dim bResult As Boolean = True
        Dim sSql(1) As String
        Try
            sSql(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(sSql)
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

#End Region

#Region " Validate Inputs"
    ''' <summary>
    ''' Returns every failed rule as one string separated by "; ", and an empty string means the
    ''' inputs passed. isValid is not returned, but it stops the two minimum-premium checks below
    ''' once any earlier rule has failed.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strResult As New Text.StringBuilder("")
        Dim isValid As Boolean = True
        If (objTradInput.PremiumPaymentTerm <> 7) And (objTradInput.PremiumPaymentTerm <> 10) Then
            strResult.Append("Premium Payment Term should be either 7 or 10 years; ")
            isValid = False
        End If
        ' The pairs allowed are term 7 with 15 and term 10 with 20. With an unsupported premium
        ' payment term such as 8, only the last general term check can still add a message.
        If (objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15) Then
            isValid = False
            strResult.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20) Then
            isValid = False
            strResult.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf ((objTradInput.Term <> 20) And (objTradInput.Term <> 15)) Then
            isValid = False
            strResult.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20) Then
            isValid = True
        ElseIf (objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15) Then
            isValid = True
        End If

        ' Age must be 0 to 60 inclusive, and Age plus Term must reach 18. Age 2 with Term 15 gives
        ' 17 and fails.
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                isValid = False
                strResult.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            isValid = False
            strResult.Append("Invalid entry Age; ")
        End If
        If (objTradInput.AnnualPremium < 12000) Then
            isValid = False
            strResult.Append("Annual Premium cannot be less then 12000; ")
        End If

        If (objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And isValid = True) Then
            isValid = False
            strResult.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' This check fires only when nothing before it failed. For example, term 7/15, age 30 and
        ' premium 15000 pass everything earlier and then fail here, because 15000 is below 18000.
        If (objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And isValid = True) Then
            isValid = False
            strResult.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal the annual premium times the payment term. In the example
        ' above, 15000 x 7 needs a DeathBenefit of exactly 105000.
        If (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm) <> objTradInput.DeathBenefit Then
            isValid = False
            strResult.Append("Invalid Death Benefit; ")
        End If

        Return strResult.ToString
    End Function
#End Region

#Region "Event Handling"

    ''' <summary>
    ''' The shared flag is cleared before SetLADetails runs, and then the product form is asked to
    ''' push the LA data to every product.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared LA values from Common into this form and disables each control. Setting
    ''' SelectedIndex to a different value raises SelectedIndexChanged, which runs ChangeInLASection
    ''' through the handlers above.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

#End Region

#Region " Get Upfront Values"

    ''' <summary>
    ''' Does nothing until both LoadComplete and LoadEXE are True. Inputs are validated before
    ''' values are allocated.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If

    End Sub

    Private Function AllocateUpfrontValues()


    End Function

#End Region

#Region " Rdb Fund and ATP/ATS Check Change"

    ''' <summary>
    ''' Switching to fund allocation empties the ATP/ATS lists that RdbATPATS_CheckedChanged fills.
    ''' </summary>
    Private Sub RdbFundAllc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdbFundAllc.CheckedChanged
        PnlATPATS.Visible = False
        PnlFundAllc.Visible = True
        cmbFunds.Items.Clear()
        txtFundName.Text = ""
        CmbAtpFund.Items.Clear()
        CmbTransferMonth.Items.Clear()
    End Sub

    Private Sub cmbFunds_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text
    End Sub

    ''' <summary>
    ''' Items are added before the SelectedIndex assignments below, because index 0 would be out of
    ''' range on an empty list.
    ''' </summary>
    Private Sub RdbATPATS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdbATPATS.CheckedChanged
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

#End Region

    Public Overrides Sub MaritalChange()
    End Sub

    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Sender is late-bound. Blank text is replaced with 0, and the TextChanged that this
        ' raises finds non-empty text and stops there.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.text = 0
        End If
    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asciichar As Integer = Asc(e.KeyChar)
        ' When Common.onlynumber returns True, the key press is marked handled and the character
        ' is not entered.
        e.Handled = Common.onlynumber(asciichar)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Nothing changes while TotalFPD is empty, and non-numeric text makes Double.Parse throw. With
    ''' pay mode index 0 and a total of 50000 the three options are enabled. Any other mode, or a
    ''' total below 45000, disables them and clears all three flags.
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

    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Checking PAN clears the Form 60 and NRI flags, so at most one of the three stays set.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        ' Checking Form 60 clears the PAN and NRI flags.
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        ' Checking the NRI declaration clears the PAN and Form 60 flags.
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
End Class
