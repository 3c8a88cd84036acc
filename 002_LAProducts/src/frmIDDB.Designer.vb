<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIDDB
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

    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtAmount11 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount10 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount9 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount8 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount7 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount6 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount5 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount4 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPolicyYearNo11 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo10 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtAmount2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPolicyYearNo2 As System.Windows.Forms.ComboBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblPolicyYearNo As System.Windows.Forms.Label
    Friend WithEvents cmbRate11 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate10 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate2 As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtAmount11 = New System.Windows.Forms.TextBox()
        Me.txtAmount10 = New System.Windows.Forms.TextBox()
        Me.txtAmount9 = New System.Windows.Forms.TextBox()
        Me.txtAmount8 = New System.Windows.Forms.TextBox()
        Me.txtAmount7 = New System.Windows.Forms.TextBox()
        Me.txtAmount6 = New System.Windows.Forms.TextBox()
        Me.txtAmount5 = New System.Windows.Forms.TextBox()
        Me.txtAmount4 = New System.Windows.Forms.TextBox()
        Me.txtAmount3 = New System.Windows.Forms.TextBox()
        Me.cmbPolicyYearNo11 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo10 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo9 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo8 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo7 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo6 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo5 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo4 = New System.Windows.Forms.ComboBox()
        Me.cmbPolicyYearNo3 = New System.Windows.Forms.ComboBox()
        Me.txtAmount2 = New System.Windows.Forms.TextBox()
        Me.cmbPolicyYearNo2 = New System.Windows.Forms.ComboBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.lblPolicyYearNo = New System.Windows.Forms.Label()
        Me.cmbRate11 = New System.Windows.Forms.ComboBox()
        Me.cmbRate10 = New System.Windows.Forms.ComboBox()
        Me.cmbRate9 = New System.Windows.Forms.ComboBox()
        Me.cmbRate8 = New System.Windows.Forms.ComboBox()
        Me.cmbRate7 = New System.Windows.Forms.ComboBox()
        Me.cmbRate6 = New System.Windows.Forms.ComboBox()
        Me.cmbRate5 = New System.Windows.Forms.ComboBox()
        Me.cmbRate4 = New System.Windows.Forms.ComboBox()
        Me.cmbRate3 = New System.Windows.Forms.ComboBox()
        Me.cmbRate2 = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(22, 284)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(86, 28)
        Me.btnClear.TabIndex = 71
        Me.btnClear.Text = "Clear"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(190, 284)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 28)
        Me.btnCancel.TabIndex = 70
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(114, 284)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 28)
        Me.btnSave.TabIndex = 69
        Me.btnSave.Text = "Save"
        '
        'txtAmount11
        '
        Me.txtAmount11.Location = New System.Drawing.Point(104, 248)
        Me.txtAmount11.Name = "txtAmount11"
        Me.txtAmount11.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount11.TabIndex = 68
        Me.txtAmount11.Text = ""
        Me.txtAmount11.Visible = False
        '
        'txtAmount10
        '
        Me.txtAmount10.Location = New System.Drawing.Point(104, 224)
        Me.txtAmount10.Name = "txtAmount10"
        Me.txtAmount10.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount10.TabIndex = 67
        Me.txtAmount10.Text = ""
        Me.txtAmount10.Visible = False
        '
        'txtAmount9
        '
        Me.txtAmount9.Location = New System.Drawing.Point(104, 200)
        Me.txtAmount9.Name = "txtAmount9"
        Me.txtAmount9.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount9.TabIndex = 66
        Me.txtAmount9.Text = ""
        Me.txtAmount9.Visible = False
        '
        'txtAmount8
        '
        Me.txtAmount8.Location = New System.Drawing.Point(104, 176)
        Me.txtAmount8.Name = "txtAmount8"
        Me.txtAmount8.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount8.TabIndex = 56
        Me.txtAmount8.Text = ""
        Me.txtAmount8.Visible = False
        '
        'txtAmount7
        '
        Me.txtAmount7.Location = New System.Drawing.Point(104, 152)
        Me.txtAmount7.Name = "txtAmount7"
        Me.txtAmount7.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount7.TabIndex = 55
        Me.txtAmount7.Text = ""
        Me.txtAmount7.Visible = False
        '
        'txtAmount6
        '
        Me.txtAmount6.Location = New System.Drawing.Point(104, 128)
        Me.txtAmount6.Name = "txtAmount6"
        Me.txtAmount6.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount6.TabIndex = 54
        Me.txtAmount6.Text = ""
        Me.txtAmount6.Visible = False
        '
        'txtAmount5
        '
        Me.txtAmount5.Location = New System.Drawing.Point(104, 104)
        Me.txtAmount5.Name = "txtAmount5"
        Me.txtAmount5.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount5.TabIndex = 53
        Me.txtAmount5.Text = ""
        Me.txtAmount5.Visible = False
        '
        'txtAmount4
        '
        Me.txtAmount4.Location = New System.Drawing.Point(104, 80)
        Me.txtAmount4.Name = "txtAmount4"
        Me.txtAmount4.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount4.TabIndex = 52
        Me.txtAmount4.Text = ""
        Me.txtAmount4.Visible = False
        '
        'txtAmount3
        '
        Me.txtAmount3.Location = New System.Drawing.Point(104, 56)
        Me.txtAmount3.Name = "txtAmount3"
        Me.txtAmount3.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount3.TabIndex = 51
        Me.txtAmount3.Text = ""
        Me.txtAmount3.Visible = False
        '
        'cmbPolicyYearNo11
        '
        Me.cmbPolicyYearNo11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo11.Location = New System.Drawing.Point(8, 248)
        Me.cmbPolicyYearNo11.Name = "cmbPolicyYearNo11"
        Me.cmbPolicyYearNo11.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo11.TabIndex = 50
        Me.cmbPolicyYearNo11.Visible = False
        '
        'cmbPolicyYearNo10
        '
        Me.cmbPolicyYearNo10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo10.Location = New System.Drawing.Point(8, 224)
        Me.cmbPolicyYearNo10.Name = "cmbPolicyYearNo10"
        Me.cmbPolicyYearNo10.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo10.TabIndex = 49
        Me.cmbPolicyYearNo10.Visible = False
        '
        'cmbPolicyYearNo9
        '
        Me.cmbPolicyYearNo9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo9.Location = New System.Drawing.Point(8, 200)
        Me.cmbPolicyYearNo9.Name = "cmbPolicyYearNo9"
        Me.cmbPolicyYearNo9.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo9.TabIndex = 48
        Me.cmbPolicyYearNo9.Visible = False
        '
        'cmbPolicyYearNo8
        '
        Me.cmbPolicyYearNo8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo8.Location = New System.Drawing.Point(8, 176)
        Me.cmbPolicyYearNo8.Name = "cmbPolicyYearNo8"
        Me.cmbPolicyYearNo8.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo8.TabIndex = 47
        Me.cmbPolicyYearNo8.Visible = False
        '
        'cmbPolicyYearNo7
        '
        Me.cmbPolicyYearNo7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo7.Location = New System.Drawing.Point(8, 152)
        Me.cmbPolicyYearNo7.Name = "cmbPolicyYearNo7"
        Me.cmbPolicyYearNo7.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo7.TabIndex = 46
        Me.cmbPolicyYearNo7.Visible = False
        '
        'cmbPolicyYearNo6
        '
        Me.cmbPolicyYearNo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo6.Location = New System.Drawing.Point(8, 128)
        Me.cmbPolicyYearNo6.Name = "cmbPolicyYearNo6"
        Me.cmbPolicyYearNo6.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo6.TabIndex = 45
        Me.cmbPolicyYearNo6.Visible = False
        '
        'cmbPolicyYearNo5
        '
        Me.cmbPolicyYearNo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo5.Location = New System.Drawing.Point(8, 104)
        Me.cmbPolicyYearNo5.Name = "cmbPolicyYearNo5"
        Me.cmbPolicyYearNo5.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo5.TabIndex = 44
        Me.cmbPolicyYearNo5.Visible = False
        '
        'cmbPolicyYearNo4
        '
        Me.cmbPolicyYearNo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo4.Location = New System.Drawing.Point(8, 80)
        Me.cmbPolicyYearNo4.Name = "cmbPolicyYearNo4"
        Me.cmbPolicyYearNo4.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo4.TabIndex = 43
        Me.cmbPolicyYearNo4.Visible = False
        '
        'cmbPolicyYearNo3
        '
        Me.cmbPolicyYearNo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo3.Location = New System.Drawing.Point(8, 56)
        Me.cmbPolicyYearNo3.Name = "cmbPolicyYearNo3"
        Me.cmbPolicyYearNo3.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo3.TabIndex = 42
        Me.cmbPolicyYearNo3.Visible = False
        '
        'txtAmount2
        '
        Me.txtAmount2.Location = New System.Drawing.Point(104, 32)
        Me.txtAmount2.Name = "txtAmount2"
        Me.txtAmount2.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount2.TabIndex = 40
        Me.txtAmount2.Text = ""
        '
        'cmbPolicyYearNo2
        '
        Me.cmbPolicyYearNo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo2.Location = New System.Drawing.Point(8, 32)
        Me.cmbPolicyYearNo2.Name = "cmbPolicyYearNo2"
        Me.cmbPolicyYearNo2.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo2.TabIndex = 39
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(392, 32)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(50, 21)
        Me.btnAdd.TabIndex = 38
        Me.btnAdd.Tag = "2"
        Me.btnAdd.Text = "Add"
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(104, 8)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(122, 18)
        Me.lblAmount.TabIndex = 37
        Me.lblAmount.Text = "Amount"
        '
        'lblPolicyYearNo
        '
        Me.lblPolicyYearNo.Location = New System.Drawing.Point(8, 8)
        Me.lblPolicyYearNo.Name = "lblPolicyYearNo"
        Me.lblPolicyYearNo.Size = New System.Drawing.Size(86, 18)
        Me.lblPolicyYearNo.TabIndex = 36
        Me.lblPolicyYearNo.Text = "Policy Year No"
        '
        'cmbRate11
        '
        Me.cmbRate11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate11.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate11.Location = New System.Drawing.Point(232, 248)
        Me.cmbRate11.Name = "cmbRate11"
        Me.cmbRate11.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate11.TabIndex = 81
        Me.cmbRate11.Visible = False
        '
        'cmbRate10
        '
        Me.cmbRate10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate10.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate10.Location = New System.Drawing.Point(232, 224)
        Me.cmbRate10.Name = "cmbRate10"
        Me.cmbRate10.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate10.TabIndex = 80
        Me.cmbRate10.Visible = False
        '
        'cmbRate9
        '
        Me.cmbRate9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate9.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate9.Location = New System.Drawing.Point(232, 200)
        Me.cmbRate9.Name = "cmbRate9"
        Me.cmbRate9.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate9.TabIndex = 79
        Me.cmbRate9.Visible = False
        '
        'cmbRate8
        '
        Me.cmbRate8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate8.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate8.Location = New System.Drawing.Point(232, 176)
        Me.cmbRate8.Name = "cmbRate8"
        Me.cmbRate8.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate8.TabIndex = 78
        Me.cmbRate8.Visible = False
        '
        'cmbRate7
        '
        Me.cmbRate7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate7.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate7.Location = New System.Drawing.Point(232, 152)
        Me.cmbRate7.Name = "cmbRate7"
        Me.cmbRate7.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate7.TabIndex = 77
        Me.cmbRate7.Visible = False
        '
        'cmbRate6
        '
        Me.cmbRate6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate6.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate6.Location = New System.Drawing.Point(232, 128)
        Me.cmbRate6.Name = "cmbRate6"
        Me.cmbRate6.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate6.TabIndex = 76
        Me.cmbRate6.Visible = False
        '
        'cmbRate5
        '
        Me.cmbRate5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate5.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate5.Location = New System.Drawing.Point(232, 104)
        Me.cmbRate5.Name = "cmbRate5"
        Me.cmbRate5.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate5.TabIndex = 75
        Me.cmbRate5.Visible = False
        '
        'cmbRate4
        '
        Me.cmbRate4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate4.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate4.Location = New System.Drawing.Point(232, 80)
        Me.cmbRate4.Name = "cmbRate4"
        Me.cmbRate4.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate4.TabIndex = 74
        Me.cmbRate4.Visible = False
        '
        'cmbRate3
        '
        Me.cmbRate3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate3.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate3.Location = New System.Drawing.Point(232, 56)
        Me.cmbRate3.Name = "cmbRate3"
        Me.cmbRate3.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate3.TabIndex = 73
        Me.cmbRate3.Visible = False
        '
        'cmbRate2
        '
        Me.cmbRate2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate2.Items.AddRange(New Object() {"Increase", "Decrease"})
        Me.cmbRate2.Location = New System.Drawing.Point(232, 32)
        Me.cmbRate2.Name = "cmbRate2"
        Me.cmbRate2.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate2.TabIndex = 72
        '
        'frmIDDB
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(454, 332)
        Me.Controls.Add(Me.cmbRate11)
        Me.Controls.Add(Me.cmbRate10)
        Me.Controls.Add(Me.cmbRate9)
        Me.Controls.Add(Me.cmbRate8)
        Me.Controls.Add(Me.cmbRate7)
        Me.Controls.Add(Me.cmbRate6)
        Me.Controls.Add(Me.cmbRate5)
        Me.Controls.Add(Me.cmbRate4)
        Me.Controls.Add(Me.cmbRate3)
        Me.Controls.Add(Me.cmbRate2)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtAmount11)
        Me.Controls.Add(Me.txtAmount10)
        Me.Controls.Add(Me.txtAmount9)
        Me.Controls.Add(Me.txtAmount8)
        Me.Controls.Add(Me.txtAmount7)
        Me.Controls.Add(Me.txtAmount6)
        Me.Controls.Add(Me.txtAmount5)
        Me.Controls.Add(Me.txtAmount4)
        Me.Controls.Add(Me.txtAmount3)
        Me.Controls.Add(Me.cmbPolicyYearNo11)
        Me.Controls.Add(Me.cmbPolicyYearNo10)
        Me.Controls.Add(Me.cmbPolicyYearNo9)
        Me.Controls.Add(Me.cmbPolicyYearNo8)
        Me.Controls.Add(Me.cmbPolicyYearNo7)
        Me.Controls.Add(Me.cmbPolicyYearNo6)
        Me.Controls.Add(Me.cmbPolicyYearNo5)
        Me.Controls.Add(Me.cmbPolicyYearNo4)
        Me.Controls.Add(Me.cmbPolicyYearNo3)
        Me.Controls.Add(Me.txtAmount2)
        Me.Controls.Add(Me.cmbPolicyYearNo2)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblPolicyYearNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmIDDB"
        Me.Text = "Increase Death Benefit"
        Me.ResumeLayout(False)

    End Sub

End Class
