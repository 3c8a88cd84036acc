' Shows a dialog that emails a given PDF file as an Outlook attachment. The caller passes the PDF
' path and product name to the two-argument constructor. Send checks the To and CC boxes first,
' and only then builds and sends the mail through Outlook automation. DialogResult becomes Yes
' after a send, and No on an error or on Close.
Option Explicit On 

Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions

Public Class frmMail

    ''' <summary>
    ''' These fields are set only by the two-argument constructor and are read by MailEBI for the
    ''' attachment.
    ''' </summary>
    Private strPDFPath, strProdName As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal _strPDFPath As String, ByVal _strProdName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call'Add your PDFName in argument instead of productname
        strPDFPath = _strPDFPath
        strProdName = _strProdName
    End Sub

#End Region

    Private Sub MailEBI()
        Dim oApp As Outlook._Application = New Outlook.Application
        Dim oAttach As Outlook.Attachment
        Dim oAttachments As Outlook.Attachments
        Dim oMailItem As Outlook._MailItem

        oMailItem = CType(oApp.CreateItem(Outlook.OlItemType.olMailItem), _
            Outlook._MailItem)
        oMailItem.Subject = txtSub.Text
        ' The two carriage returns go after the typed text, ahead of where the attachment is
        ' placed.
        oMailItem.Body = txtBody.Text & vbCr & vbCr
        oMailItem.To = txtTo.Text
        oMailItem.CC = txtCC.Text

        Dim strBodyLen, strDisplayName As String
        Dim strAttachment As String = strPDFPath

        strDisplayName = strProdName & ".pdf" 'Provide Your Interface name

        strBodyLen = CStr(oMailItem.Body.Length)
        oAttachments = oMailItem.Attachments

        ' The position is the body length plus one, so a 12-character body puts the attachment at
        ' 13, after the text. The shown name is the product name plus ".pdf", whatever the file on
        ' disk is called.
        oAttach = oAttachments.Add(strAttachment, , CDbl(strBodyLen) + 1, strDisplayName)
        oMailItem.Send()
        System.Windows.Forms.MessageBox.Show("Sucessfully Mailed", "Login Assistant")
        oApp = Nothing
        oMailItem = Nothing
        oAttach = Nothing
        oAttachments = Nothing
    End Sub
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            ' On failed validation DialogResult stays unset, so the dialog remains open for
            ' correction.
            If ValidateEmailIDs() Then
                MailEBI()
                Me.DialogResult = DialogResult.Yes
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error Sending Mail")
            Me.DialogResult = DialogResult.No
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.No
    End Sub

    Private Function IsValidEmail(ByVal strIn As String) As Boolean
        Dim objRegex As Regex
        Dim vRegularExpression As String = "(.+@.+\.[a-z]+)"
        objRegex = New Regex(vRegularExpression)
        Return objRegex.IsMatch(strIn)
    End Function

    Private Function EmailAddressCheck(ByVal emailAddress As String) As Boolean
        Dim pattern As String = "^[a-zA-Z][\w\.-]*[a-zA-Z0-9]@[a-zA-Z0-9][\w\.-]*[a-zA-Z0-9]\.[a-zA-Z][a-zA-Z\.]*[a-zA-Z]$"
        Dim emailAddressMatch As Match = Regex.Match(emailAddress, pattern, RegexOptions.Singleline)
        If emailAddressMatch.Success Then
            EmailAddressCheck = True
        Else
            EmailAddressCheck = False
        End If
    End Function

    Private Function ValidateEmailIDs() As Boolean
        ' Resetting both colours clears a red highlight left by an earlier failed attempt.
        txtTo.BackColor = Color.White
        txtCC.BackColor = Color.White

        ValidateEmailIDs = True
        If Not EmailAddressCheck(txtTo.Text) Then
            txtTo.BackColor = Color.Red
            System.Windows.Forms.MessageBox.Show("Invalid Email Id", "Login Assistant")
            ValidateEmailIDs = False
        ElseIf txtCC.Text.Trim() <> "" AndAlso Not EmailAddressCheck(txtCC.Text) Then
            txtCC.BackColor = Color.Red
            System.Windows.Forms.MessageBox.Show("Invalid Email Id", "Login Assistant")
            ValidateEmailIDs = False
        End If

    End Function

End Class
