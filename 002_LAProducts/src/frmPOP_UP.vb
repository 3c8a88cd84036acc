''' <summary>
''' A yes/no prompt that shows one of two label-and-caption layouts, chosen once at load from the
''' product type the caller sets beforehand; OK turns the checked radio button into a Yes or No
''' dialog result.
''' </summary>
Public Class frmPOP_UP

    ''' <summary>
    ''' When neither radio button is checked, no result is assigned here.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If rbYes.Checked = True Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        End If
        If rbNo.Checked = True Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub


    Dim strProductType As String
    ''' <summary>
    ''' The value is stored as a string via CStr, so it must be set before the form loads to affect
    ''' the layout.
    ''' </summary>
    Public Property ProductType As Object
        Get
            Return strProductType
        End Get
        Set(ByVal value As Object)
            strProductType = CStr(value)
        End Set
    End Property

    Private Sub frmPOP_UP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any other value, including an unset one, falls through to the second layout and its
        ' longer captions.
        If strProductType = "HEALTH" Then
            lblHealth1.Visible = True
            lblHealth2.Visible = True
            lblULIP1.Visible = False
            lblUlip2.Visible = False
            lblmsg.Visible = False
            lblmsg2.Visible = False
            rbYes.Text = "Yes"
            rbNo.Text = "No"
        Else
            lblHealth1.Visible = False
            lblHealth2.Visible = False
            lblmsg.Visible = True
            lblmsg2.Visible = True
            lblULIP1.Visible = True
            lblUlip2.Visible = True
            rbYes.Text = "Yes,I want to attach a Health Plan."
            rbNo.Text = "No,I do not want to attach a Health Plan."
        End If
    End Sub
End Class
