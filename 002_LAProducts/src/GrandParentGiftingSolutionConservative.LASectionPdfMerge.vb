' Supports a product-entry form: it merges several PDF files into one with iTextSharp, deletes
' temporary files, loads XML text into a DataSet, validates plan inputs and clears the plan table.
' Every life-assured control handler funnels into ChangeInLASection, which clears a shared flag,
' reapplies the details and asks the product form to update all products. UpdateLASection goes the
' other way, pulling shared values back into the controls and locking them. First-premium handlers
' call Enable_PAn, which enables or clears the PAN, Form 60 and NRI choices, and the three check
' handlers keep those choices mutually exclusive.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.IO.StringReader
Imports System.Xml
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data
Imports System.Array
Imports System
Imports System.Math
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Linq

Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product

    ''' <summary>
    ''' Deletes each listed path that exists and skips missing ones. It always returns True, and a
    ''' Nothing array fails on Length.
    ''' </summary>
    Public Function DeleteFiles(ByVal FilesToDelete As String()) As Boolean
        ' Determine whether the file exists.

        Dim intCounter As Integer = 0
        Dim LengthOfFileArr As Integer = 0
        LengthOfFileArr = FilesToDelete.Length
        Dim strFile As String = ""
        Dim I As Integer = 0

        ' Deletion only runs when the array holds more than one path, so a single-entry array
        ' deletes nothing.
        If LengthOfFileArr > 1 Then
            For intCounter = 0 To LengthOfFileArr - 1
                strFile = FilesToDelete(intCounter).ToString

                If File.Exists(strFile) Then
                    ' Delete the file.
                    File.Delete(strFile)
                End If
            Next
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns outputPath once the merge finishes. With zero or one input path it writes nothing
    ''' and returns an empty string. For example, three inputs of 2, 5 and 1 pages give an 8-page
    ''' output in input order.
    ''' </summary>
    Public Function MergePdfFiles(ByVal pdfFiles() As String, ByVal outputPath As String) As String
        Dim strOutput As String = ""
        Dim reader As PdfReader = Nothing
        Dim document As Document = Nothing
        Dim writer As PdfWriter = Nothing
        Try
            Dim i As Integer = 0, n As Integer = 0
            Dim strFileName As String = String.Empty
            Dim page As Integer = 0
            Dim cb As PdfContentByte = Nothing
            Dim importedPage As PdfImportedPage = Nothing
            Dim rotation As Integer = 0

            ' Get the Number of PDF files to merge
            n = pdfFiles.Length
            ' Only the first reader is opened here, so the document's starting page size and
            ' 18-point margins come from page 1 of the first file.
            If (n > 1) Then
                ' Create Reader instance to get the 1st file and get the
                ' number of pages
                strFileName = pdfFiles(i)
                reader = New PdfReader(strFileName)
                page = reader.NumberOfPages
                ' Create document instance using page size of the Pdf file 1
                ' or use document.SetPageSize instance to set new size for the document
                document = New Document(reader.GetPageSizeWithRotation(1), 18, 18, 18, 18)
                ' Create Writer instance to create the target file of the
                ' the output PDF file you want to merge
                writer = PdfWriter.GetInstance(document, New FileStream(outputPath, FileMode.Create))
                ' Add Information fot the file properties. This will be vissible to someone if properties is checked.
                With document
                    ' These metadata values are fixed strings, apart from the title and keywords,
                    ' which are taken from the output file name.
                    .AddAuthor("Your name here")
                    .AddCreationDate()
                    .AddCreator("Your program name here")
                    .AddSubject("Whatever subject you want to give it")
                    .AddTitle(Path.GetFileNameWithoutExtension(outputPath))
                    .AddKeywords("Report, Merged PDF, " + Path.GetFileName(outputPath))
                    .Open()
                End With
                ' Create content holder
                cb = writer.DirectContent
                ' Handle pdf page by file.
                While (i < n)
                    Dim p As Integer = 0
                    ' p is 1-based because iTextSharp page numbers start at 1. The loop therefore
                    ' stops after page equals NumberOfPages.
                    While p < page
                        p = p + 1
                        ' Get the page size of the current pdf file page to the next
                        ' file to merge page or leave it default using the 1st file page
                        document.SetPageSize(reader.GetPageSizeWithRotation(p))
                        rotation = reader.GetPageRotation(p)
                        document.NewPage()
                        ' Create imported page of the next file page to merge
                        importedPage = writer.GetImportedPage(reader, p)
                        ' Add the imported page with the target file we are making
                        ' Orientation is mapped as follows:
                        ' 0 = 0 deg, 90 = 90 deg CCW, 180 = 180 deg CCW and 270 = 270 deg CCW
                        If rotation = 90 Then
                            ' For a page stored at 90 degrees, the matrix (0,-1,1,0) turns the
                            ' content back. Shifting it up by the rotated height keeps it on the
                            ' page.
                            cb.AddTemplate(importedPage, 0, -1, 1, 0, 0, reader.GetPageSizeWithRotation(p).Height)
                        ElseIf rotation = 270 Then
                            ' For 270 degrees, the opposite matrix is used, with a horizontal
                            ' shift of the rotated width plus 60 and a downward shift of 30.
                            cb.AddTemplate(importedPage, 0, 1, -1, 0, reader.GetPageSizeWithRotation(p).Width + 60, -30)
                        Else
                            ' The identity matrix places unrotated pages, and pages with any other
                            ' rotation value, as they are.
                            cb.AddTemplate(importedPage, 1, 0, 0, 1, 0, 0)
                        End If
                    End While
                    ' Increament Pdf file handler and pages count
                    i = i + 1
                    ' FreeReader flushes and releases the writer's data for the finished reader
                    ' before that reader is closed. The next file is then opened and its page
                    ' count drives the next pass.
                    If i < n Then
                        writer.FreeReader(reader)
                        reader.Close()
                        reader = Nothing
                        strFileName = pdfFiles(i)
                        reader = New PdfReader(strFileName)
                        page = reader.NumberOfPages
                    End If

                End While
                ' Close the Document
                document.Close()
                ' Closing the document above finishes writing the output stream, and only then is
                ' the last reader closed.
                reader.Close()
                strOutput = outputPath
            End If
        Catch ex As Exception
            Try
                ' Each cleanup step has its own Try, so a failure closing one object does not stop
                ' the others.
                If document IsNot Nothing Then document.Close()
            Catch
            End Try
            Try
                If reader IsNot Nothing Then reader.Close()
            Catch
            End Try
            Try
                ' A partial output file is removed only if the writer was created, which is the
                ' point at which the file stream is opened.
                If writer IsNot Nothing AndAlso File.Exists(outputPath) Then File.Delete(outputPath)
            Catch
            End Try
            ' Callers receive a plain Exception carrying only the original message.
            Throw New Exception(ex.Message)
        End Try
        Return strOutput
    End Function

    ''' <summary>
    ''' Recalculates the premium and adds this product to the combo list, with the premium in both
    ''' amount positions and the mode fixed to "Yearly".
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        ' A blank premium becomes 0 so the conversion below has a number to parse. Text with a
        ' decimal point still fails in Convert.ToInt64.
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If
        InsertIntoCombo(StrProductName, CInt(Convert.ToInt64(txtModalPremium.Text)), "Yearly", CInt(Convert.ToInt64(txtModalPremium.Text)))

    End Sub

    ''' <summary>
    ''' Parses the trimmed builder text as XML into a new DataSet. It returns Nothing instead of
    ''' throwing when parsing fails, so callers must check for Nothing.
    ''' </summary>
    Public Function create_dataSet(ByVal str As StringBuilder) As DataSet

        Dim objDataSet As New DataSet
        Dim objXmlTextReader As XmlTextReader = New XmlTextReader(New System.IO.StringReader(str.ToString().Trim()))
        ' With no resolver, external entities and DTD references are not fetched while the XML is
        ' read.
        objXmlTextReader.XmlResolver = Nothing
        Try

            objDataSet.ReadXml(objXmlTextReader, XmlReadMode.Auto)
            Return objDataSet

        Catch ex As Exception
            objDataSet = Nothing
            Return objDataSet

        End Try

    End Function

    ''' <summary>
    ''' Scales a premium by the frequency code: 0 gives ×1, 1 gives ×2, and any other code gives
    ''' ×12. For example, 1000 with code 1 returns 2000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        Dim dAnnualPremTemp_GSIP As Double

        ' Under Option Strict Off, the string literal is converted and compared as a number.
        If iPremFrequency_GSIP = "0" Then
            dAnnualPremTemp_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            dAnnualPremTemp_GSIP = dAnnualPremium_GSIP * 2
        Else
            dAnnualPremTemp_GSIP = dAnnualPremium_GSIP * 12
        End If

        Return (dAnnualPremTemp_GSIP)
    End Function

    'Clear all the data related to tradworld pplan
    Public Function ClearGSIP() As Boolean
        Dim bReturn As Boolean = True
        ' ----- Clear data in GSIP Table as a part of exit process -----
        Dim strSql(1) As String
        Try
            ' Only the first element of the two-slot array is filled before the array is passed to
            ' ExecuteNonSql.
            strSql(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(strSql)
        Catch ex As Exception
            bReturn = False

        End Try
        Return bReturn

    End Function



    ''' <summary>
    ''' Collects every failed rule as a "; "-terminated message and returns the joined text. An
    ''' empty string means all rules passed. bValidInputs is not returned and only gates the later
    ''' premium-minimum checks.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strError As New StringBuilder("")
        Dim bValidInputs As Boolean = True

        If (objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10) Then
            strError.Append("Premium Payment Term should be either 7 or 10 years; ")
            bValidInputs = False
        End If

        ' The payment term and policy term must pair as 7 with 15 or 10 with 20. For example, term
        ' 7 with policy term 20 fails here.
        If (objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15) Then
            bValidInputs = False
            strError.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20) Then
            bValidInputs = False
            strError.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf (objTradInput.Term <> 20 And objTradInput.Term <> 15) Then
            bValidInputs = False
            strError.Append("Invalid Term, it should be 20 or 15 years; ")
        Else
            If objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
                bValidInputs = True
            ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
                bValidInputs = True
            End If
        End If


        ' Age must be between 0 and 60 inclusive, and age plus term must reach 18. For example,
        ' age 2 with term 15 gives 17 and is rejected.
        If (objTradInput.Age >= 0 And objTradInput.Age <= 60) Then
            If ((objTradInput.Age + objTradInput.Term) < 18) Then
                bValidInputs = False
                strError.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            bValidInputs = False
            strError.Append("Invalid entry Age; ")
        End If

        If (objTradInput.AnnualPremium < 12000) Then
            bValidInputs = False
            strError.Append("Annual Premium cannot be less then 12000; ")
        End If
        If (objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And bValidInputs = True) Then
            bValidInputs = False
            strError.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        ' The 7-year minimum of 18000 is reported only when no earlier rule failed. For example, a
        ' premium of 15000 with terms 7 and 15 adds this message alone.
        If (objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And bValidInputs = True) Then
            bValidInputs = False
            strError.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")
        End If
        ' The death benefit must equal the premium times the payment term exactly. For example,
        ' 18000 × 7 requires 126000.
        If (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit) Then
            bValidInputs = False
            strError.Append("Invalid Death Benefit; ")
        End If
        Return strError.ToString()

    End Function

    '******************* L.A Part Updation Functionality Start '************************

#Region "L.A Portion Updation"

    ''' <summary>
    ''' The shared flag is cleared before the details are reapplied, and only then is the product
    ''' form asked to push the life-assured data to all products.
    ''' </summary>
    Private Sub ChangeInLASection()

        Common.blnSetData = False
        SetLADetails()

        Call objFrmProduct.UpdateLADataINALLPRODUCT()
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

#End Region


    ''' <summary>
    ''' Copies the shared life-assured values into this form and disables each control so they
    ''' cannot be edited here.
    ''' </summary>
    Public Sub UpdateLASection()

        AppNo = Common.strApplicationNumber
        Me.txtLAApplicationNo.Enabled = False


        ' Assigning a different SelectedIndex raises SelectedIndexChanged, which runs
        ' ChangeInLASection for each combo whose index changes.
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False


        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False


        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False

        IsSignedBI = Common.blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False


        MicrCode = Common.strMICRCode
        Me.txtLAMICRCode.Enabled = False


        PinCode = Common.strPINCode
        Me.txtLAPinCode.Enabled = False


        IsHtWtSubmitted = Common.blnHTWT
        Me.chkLAHtWt.Enabled = False


        IsNomPropAppointee = Common.blnNominee
        Me.chkLANomProposerAppointee.Enabled = False

    End Sub

    '*****************'L.A Part Updation Functionality Over

    Public Overrides Sub PopulateUpfront()
        'Main Function to double-check the data is properly validated and then place the value at the allocation function 

        If LoadComplete And LoadEXE Then
            ' Validation runs before allocation, and both run only after the form has finished
            ' loading and the LoadEXE flag is set.
            ValidateInputData()
            AllocateUpfrontValues()
        End If

    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    Public Overrides Sub MaritalChange() 'just dummy for time being
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if attached with AddHandler. Through
    ''' late binding on sender, it turns an emptied box back into 0.
    ''' </summary>
    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If

    End Sub
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' When onlynumber returns True, the key is marked handled and is not entered into the box.
        e.Handled = Common.onlynumber(KeyAscii)

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Nothing changes while TotalFPD is empty, and a non-numeric TotalFPD makes Double.Parse
    ''' throw. With pay mode index 0 and a total of 50000, the three choices are enabled. With a
    ''' total of 40000, they are disabled and their flags are cleared.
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
    ''' Setting one of the PAN, Form 60 or NRI flags clears the other two, which keeps the three
    ''' choices mutually exclusive. The same pattern is used in the next two handlers.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

End Class
