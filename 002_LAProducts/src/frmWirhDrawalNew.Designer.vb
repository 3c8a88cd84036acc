<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmWirhDrawalNew
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GPPLGWithDrawal As System.Windows.Forms.GroupBox
    Friend WithEvents btnPLGAdd As System.Windows.Forms.Button
    Friend WithEvents btnPLGCancel As System.Windows.Forms.Button
    Friend WithEvents btnPLGSave As System.Windows.Forms.Button
    Friend WithEvents btnPLGClear As System.Windows.Forms.Button
    Friend WithEvents txtWithdrawlAmount13 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount12 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount11 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount10 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount9 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount8 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount7 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount6 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount5 As System.Windows.Forms.TextBox
    Friend WithEvents txtWithdrawlAmount4 As System.Windows.Forms.TextBox
    Friend WithEvents lblWithdrawlAmount As System.Windows.Forms.Label
    Friend WithEvents cmbWithDrawalYear13 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear12 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear11 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear10 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbWithDrawalYear4 As System.Windows.Forms.ComboBox
    Friend WithEvents lblWithDrawalYear As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPPLGWithDrawal = New System.Windows.Forms.GroupBox
        Me.btnPLGClear = New System.Windows.Forms.Button
        Me.txtWithdrawlAmount13 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear13 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount12 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear12 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount11 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear11 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount10 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear10 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount9 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear9 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount8 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear8 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount7 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear7 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount6 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear6 = New System.Windows.Forms.ComboBox
        Me.txtWithdrawlAmount5 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear5 = New System.Windows.Forms.ComboBox
        Me.btnPLGCancel = New System.Windows.Forms.Button
        Me.btnPLGSave = New System.Windows.Forms.Button
        Me.btnPLGAdd = New System.Windows.Forms.Button
        Me.txtWithdrawlAmount4 = New System.Windows.Forms.TextBox
        Me.cmbWithDrawalYear4 = New System.Windows.Forms.ComboBox
        Me.lblWithdrawlAmount = New System.Windows.Forms.Label
        Me.lblWithDrawalYear = New System.Windows.Forms.Label
        Me.GPPLGWithDrawal.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPPLGWithDrawal
        '
        Me.GPPLGWithDrawal.BackColor = System.Drawing.Color.White
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGClear)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount13)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear13)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount12)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear12)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount11)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear11)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount10)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear10)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount9)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear9)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount8)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear8)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount7)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear7)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount6)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear6)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount5)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear5)
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGCancel)
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGSave)
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGAdd)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtWithdrawlAmount4)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbWithDrawalYear4)
        Me.GPPLGWithDrawal.Controls.Add(Me.lblWithdrawlAmount)
        Me.GPPLGWithDrawal.Controls.Add(Me.lblWithDrawalYear)
        Me.GPPLGWithDrawal.Location = New System.Drawing.Point(0, -4)
        Me.GPPLGWithDrawal.Name = "GPPLGWithDrawal"
        Me.GPPLGWithDrawal.Size = New System.Drawing.Size(372, 372)
        Me.GPPLGWithDrawal.TabIndex = 1
        Me.GPPLGWithDrawal.TabStop = False
        '
        'btnPLGClear
        '
        Me.btnPLGClear.Location = New System.Drawing.Point(10, 336)
        Me.btnPLGClear.Name = "btnPLGClear"
        Me.btnPLGClear.Size = New System.Drawing.Size(116, 24)
        Me.btnPLGClear.TabIndex = 137
        Me.btnPLGClear.Text = "Clear"
        '
        'txtWithdrawlAmount13
        '
        Me.txtWithdrawlAmount13.Location = New System.Drawing.Point(156, 305)
        Me.txtWithdrawlAmount13.Name = "txtWithdrawlAmount13"
        Me.txtWithdrawlAmount13.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount13.TabIndex = 136
        Me.txtWithdrawlAmount13.Text = "0"
        Me.txtWithdrawlAmount13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount13.Visible = False
        '
        'cmbWithDrawalYear13
        '
        Me.cmbWithDrawalYear13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear13.Location = New System.Drawing.Point(58, 306)
        Me.cmbWithDrawalYear13.Name = "cmbWithDrawalYear13"
        Me.cmbWithDrawalYear13.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear13.TabIndex = 132
        Me.cmbWithDrawalYear13.Visible = False
        '
        'txtWithdrawlAmount12
        '
        Me.txtWithdrawlAmount12.Location = New System.Drawing.Point(156, 277)
        Me.txtWithdrawlAmount12.Name = "txtWithdrawlAmount12"
        Me.txtWithdrawlAmount12.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount12.TabIndex = 131
        Me.txtWithdrawlAmount12.Text = "0"
        Me.txtWithdrawlAmount12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount12.Visible = False
        '
        'cmbWithDrawalYear12
        '
        Me.cmbWithDrawalYear12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear12.Location = New System.Drawing.Point(58, 278)
        Me.cmbWithDrawalYear12.Name = "cmbWithDrawalYear12"
        Me.cmbWithDrawalYear12.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear12.TabIndex = 127
        Me.cmbWithDrawalYear12.Visible = False
        '
        'txtWithdrawlAmount11
        '
        Me.txtWithdrawlAmount11.Location = New System.Drawing.Point(156, 251)
        Me.txtWithdrawlAmount11.Name = "txtWithdrawlAmount11"
        Me.txtWithdrawlAmount11.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount11.TabIndex = 126
        Me.txtWithdrawlAmount11.Text = "0"
        Me.txtWithdrawlAmount11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount11.Visible = False
        '
        'cmbWithDrawalYear11
        '
        Me.cmbWithDrawalYear11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear11.Location = New System.Drawing.Point(58, 252)
        Me.cmbWithDrawalYear11.Name = "cmbWithDrawalYear11"
        Me.cmbWithDrawalYear11.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear11.TabIndex = 122
        Me.cmbWithDrawalYear11.Visible = False
        '
        'txtWithdrawlAmount10
        '
        Me.txtWithdrawlAmount10.Location = New System.Drawing.Point(156, 223)
        Me.txtWithdrawlAmount10.Name = "txtWithdrawlAmount10"
        Me.txtWithdrawlAmount10.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount10.TabIndex = 121
        Me.txtWithdrawlAmount10.Text = "0"
        Me.txtWithdrawlAmount10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount10.Visible = False
        '
        'cmbWithDrawalYear10
        '
        Me.cmbWithDrawalYear10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear10.Location = New System.Drawing.Point(58, 224)
        Me.cmbWithDrawalYear10.Name = "cmbWithDrawalYear10"
        Me.cmbWithDrawalYear10.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear10.TabIndex = 117
        Me.cmbWithDrawalYear10.Visible = False
        '
        'txtWithdrawlAmount9
        '
        Me.txtWithdrawlAmount9.Location = New System.Drawing.Point(156, 197)
        Me.txtWithdrawlAmount9.Name = "txtWithdrawlAmount9"
        Me.txtWithdrawlAmount9.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount9.TabIndex = 116
        Me.txtWithdrawlAmount9.Text = "0"
        Me.txtWithdrawlAmount9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount9.Visible = False
        '
        'cmbWithDrawalYear9
        '
        Me.cmbWithDrawalYear9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear9.Location = New System.Drawing.Point(58, 198)
        Me.cmbWithDrawalYear9.Name = "cmbWithDrawalYear9"
        Me.cmbWithDrawalYear9.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear9.TabIndex = 112
        Me.cmbWithDrawalYear9.Visible = False
        '
        'txtWithdrawlAmount8
        '
        Me.txtWithdrawlAmount8.Location = New System.Drawing.Point(156, 169)
        Me.txtWithdrawlAmount8.Name = "txtWithdrawlAmount8"
        Me.txtWithdrawlAmount8.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount8.TabIndex = 111
        Me.txtWithdrawlAmount8.Text = "0"
        Me.txtWithdrawlAmount8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount8.Visible = False
        '
        'cmbWithDrawalYear8
        '
        Me.cmbWithDrawalYear8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear8.Location = New System.Drawing.Point(58, 170)
        Me.cmbWithDrawalYear8.Name = "cmbWithDrawalYear8"
        Me.cmbWithDrawalYear8.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear8.TabIndex = 107
        Me.cmbWithDrawalYear8.Visible = False
        '
        'txtWithdrawlAmount7
        '
        Me.txtWithdrawlAmount7.Location = New System.Drawing.Point(156, 143)
        Me.txtWithdrawlAmount7.Name = "txtWithdrawlAmount7"
        Me.txtWithdrawlAmount7.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount7.TabIndex = 106
        Me.txtWithdrawlAmount7.Text = "0"
        Me.txtWithdrawlAmount7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount7.Visible = False
        '
        'cmbWithDrawalYear7
        '
        Me.cmbWithDrawalYear7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear7.Location = New System.Drawing.Point(58, 144)
        Me.cmbWithDrawalYear7.Name = "cmbWithDrawalYear7"
        Me.cmbWithDrawalYear7.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear7.TabIndex = 102
        Me.cmbWithDrawalYear7.Visible = False
        '
        'txtWithdrawlAmount6
        '
        Me.txtWithdrawlAmount6.Location = New System.Drawing.Point(156, 115)
        Me.txtWithdrawlAmount6.Name = "txtWithdrawlAmount6"
        Me.txtWithdrawlAmount6.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount6.TabIndex = 101
        Me.txtWithdrawlAmount6.Text = "0"
        Me.txtWithdrawlAmount6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount6.Visible = False
        '
        'cmbWithDrawalYear6
        '
        Me.cmbWithDrawalYear6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear6.Location = New System.Drawing.Point(58, 116)
        Me.cmbWithDrawalYear6.Name = "cmbWithDrawalYear6"
        Me.cmbWithDrawalYear6.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear6.TabIndex = 97
        Me.cmbWithDrawalYear6.Visible = False
        '
        'txtWithdrawlAmount5
        '
        Me.txtWithdrawlAmount5.Location = New System.Drawing.Point(156, 89)
        Me.txtWithdrawlAmount5.Name = "txtWithdrawlAmount5"
        Me.txtWithdrawlAmount5.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount5.TabIndex = 96
        Me.txtWithdrawlAmount5.Text = "0"
        Me.txtWithdrawlAmount5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWithdrawlAmount5.Visible = False
        '
        'cmbWithDrawalYear5
        '
        Me.cmbWithDrawalYear5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear5.Location = New System.Drawing.Point(58, 90)
        Me.cmbWithDrawalYear5.Name = "cmbWithDrawalYear5"
        Me.cmbWithDrawalYear5.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear5.TabIndex = 92
        Me.cmbWithDrawalYear5.Visible = False
        '
        'btnPLGCancel
        '
        Me.btnPLGCancel.Location = New System.Drawing.Point(250, 336)
        Me.btnPLGCancel.Name = "btnPLGCancel"
        Me.btnPLGCancel.Size = New System.Drawing.Size(116, 24)
        Me.btnPLGCancel.TabIndex = 91
        Me.btnPLGCancel.Text = "Cancel"
        '
        'btnPLGSave
        '
        Me.btnPLGSave.Location = New System.Drawing.Point(130, 336)
        Me.btnPLGSave.Name = "btnPLGSave"
        Me.btnPLGSave.Size = New System.Drawing.Size(116, 24)
        Me.btnPLGSave.TabIndex = 90
        Me.btnPLGSave.Text = "Save"
        '
        'btnPLGAdd
        '
        Me.btnPLGAdd.Location = New System.Drawing.Point(295, 64)
        Me.btnPLGAdd.Name = "btnPLGAdd"
        Me.btnPLGAdd.Size = New System.Drawing.Size(50, 18)
        Me.btnPLGAdd.TabIndex = 11
        Me.btnPLGAdd.Tag = "4"
        Me.btnPLGAdd.Text = "Add"
        '
        'txtWithdrawlAmount4
        '
        Me.txtWithdrawlAmount4.Location = New System.Drawing.Point(156, 61)
        Me.txtWithdrawlAmount4.Name = "txtWithdrawlAmount4"
        Me.txtWithdrawlAmount4.Size = New System.Drawing.Size(134, 20)
        Me.txtWithdrawlAmount4.TabIndex = 10
        Me.txtWithdrawlAmount4.Text = "0"
        Me.txtWithdrawlAmount4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbWithDrawalYear4
        '
        Me.cmbWithDrawalYear4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWithDrawalYear4.Location = New System.Drawing.Point(58, 62)
        Me.cmbWithDrawalYear4.Name = "cmbWithDrawalYear4"
        Me.cmbWithDrawalYear4.Size = New System.Drawing.Size(92, 21)
        Me.cmbWithDrawalYear4.TabIndex = 6
        '
        'lblWithdrawlAmount
        '
        Me.lblWithdrawlAmount.Location = New System.Drawing.Point(158, 17)
        Me.lblWithdrawlAmount.Name = "lblWithdrawlAmount"
        Me.lblWithdrawlAmount.Size = New System.Drawing.Size(132, 40)
        Me.lblWithdrawlAmount.TabIndex = 5
        Me.lblWithdrawlAmount.Text = "Withdrawal Amount"
        Me.lblWithdrawlAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWithDrawalYear
        '
        Me.lblWithDrawalYear.Location = New System.Drawing.Point(58, 18)
        Me.lblWithDrawalYear.Name = "lblWithDrawalYear"
        Me.lblWithDrawalYear.Size = New System.Drawing.Size(92, 40)
        Me.lblWithDrawalYear.TabIndex = 1
        Me.lblWithDrawalYear.Text = "Withdrawal Year"
        Me.lblWithDrawalYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmWirhDrawalNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(372, 364)
        Me.Controls.Add(Me.GPPLGWithDrawal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWirhDrawalNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WirhDrawal"
        Me.GPPLGWithDrawal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
