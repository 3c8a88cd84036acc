Partial Class frmTopUpNew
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
    Friend WithEvents txtTopUpSumAssured10 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount10 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear10 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured9 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount9 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured8 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount8 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear8 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured7 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount7 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear7 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured6 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount6 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear6 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured5 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount5 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured4 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured3 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTopUpAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTopUpSumAssuredOption10 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTopUpSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblTopUpSumAssuredOption As System.Windows.Forms.Label
    Friend WithEvents lblTopUpAmount As System.Windows.Forms.Label
    Friend WithEvents lblTopUpYear As System.Windows.Forms.Label
    Friend WithEvents btnTopUpAdd As System.Windows.Forms.Button
    Friend WithEvents btnTopUpClear As System.Windows.Forms.Button
    Friend WithEvents btnTopUpSave As System.Windows.Forms.Button
    Friend WithEvents btnTopUpCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtTopUpSumAssured10 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount10 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear10 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured9 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount9 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear9 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured8 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount8 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear8 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured7 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount7 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear7 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured6 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount6 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear6 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured5 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount5 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear5 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured4 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount4 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear4 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured3 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount3 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear3 = New System.Windows.Forms.ComboBox()
        Me.txtTopUpSumAssured2 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount2 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear2 = New System.Windows.Forms.ComboBox()
        Me.btnTopUpAdd = New System.Windows.Forms.Button()
        Me.txtTopUpSumAssured1 = New System.Windows.Forms.TextBox()
        Me.txtTopUpAmount1 = New System.Windows.Forms.TextBox()
        Me.cmbTopUpYear1 = New System.Windows.Forms.ComboBox()
        Me.lblTopUpSumAssured = New System.Windows.Forms.Label()
        Me.lblTopUpSumAssuredOption = New System.Windows.Forms.Label()
        Me.lblTopUpAmount = New System.Windows.Forms.Label()
        Me.lblTopUpYear = New System.Windows.Forms.Label()
        Me.btnTopUpClear = New System.Windows.Forms.Button()
        Me.btnTopUpSave = New System.Windows.Forms.Button()
        Me.cmbTopUpSumAssuredOption1 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption2 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption3 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption4 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption5 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption6 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption7 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption8 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption9 = New System.Windows.Forms.ComboBox()
        Me.cmbTopUpSumAssuredOption10 = New System.Windows.Forms.ComboBox()
        Me.btnTopUpCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtTopUpSumAssured10
        '
        Me.txtTopUpSumAssured10.Enabled = False
        Me.txtTopUpSumAssured10.Location = New System.Drawing.Point(276, 296)
        Me.txtTopUpSumAssured10.Name = "txtTopUpSumAssured10"
        Me.txtTopUpSumAssured10.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured10.TabIndex = 191
        Me.txtTopUpSumAssured10.Text = "0"
        Me.txtTopUpSumAssured10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured10.Visible = False
        '
        'txtTopUpAmount10
        '
        Me.txtTopUpAmount10.Location = New System.Drawing.Point(104, 296)
        Me.txtTopUpAmount10.Name = "txtTopUpAmount10"
        Me.txtTopUpAmount10.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount10.TabIndex = 189
        Me.txtTopUpAmount10.Text = "0"
        Me.txtTopUpAmount10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount10.Visible = False
        '
        'cmbTopUpYear10
        '
        Me.cmbTopUpYear10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear10.Location = New System.Drawing.Point(10, 296)
        Me.cmbTopUpYear10.Name = "cmbTopUpYear10"
        Me.cmbTopUpYear10.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear10.TabIndex = 188
        Me.cmbTopUpYear10.Visible = False
        '
        'txtTopUpSumAssured9
        '
        Me.txtTopUpSumAssured9.Enabled = False
        Me.txtTopUpSumAssured9.Location = New System.Drawing.Point(276, 268)
        Me.txtTopUpSumAssured9.Name = "txtTopUpSumAssured9"
        Me.txtTopUpSumAssured9.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured9.TabIndex = 186
        Me.txtTopUpSumAssured9.Text = "0"
        Me.txtTopUpSumAssured9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured9.Visible = False
        '
        'txtTopUpAmount9
        '
        Me.txtTopUpAmount9.Location = New System.Drawing.Point(104, 268)
        Me.txtTopUpAmount9.Name = "txtTopUpAmount9"
        Me.txtTopUpAmount9.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount9.TabIndex = 184
        Me.txtTopUpAmount9.Text = "0"
        Me.txtTopUpAmount9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount9.Visible = False
        '
        'cmbTopUpYear9
        '
        Me.cmbTopUpYear9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear9.Location = New System.Drawing.Point(10, 268)
        Me.cmbTopUpYear9.Name = "cmbTopUpYear9"
        Me.cmbTopUpYear9.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear9.TabIndex = 183
        Me.cmbTopUpYear9.Visible = False
        '
        'txtTopUpSumAssured8
        '
        Me.txtTopUpSumAssured8.Enabled = False
        Me.txtTopUpSumAssured8.Location = New System.Drawing.Point(276, 242)
        Me.txtTopUpSumAssured8.Name = "txtTopUpSumAssured8"
        Me.txtTopUpSumAssured8.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured8.TabIndex = 181
        Me.txtTopUpSumAssured8.Text = "0"
        Me.txtTopUpSumAssured8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured8.Visible = False
        '
        'txtTopUpAmount8
        '
        Me.txtTopUpAmount8.Location = New System.Drawing.Point(104, 242)
        Me.txtTopUpAmount8.Name = "txtTopUpAmount8"
        Me.txtTopUpAmount8.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount8.TabIndex = 179
        Me.txtTopUpAmount8.Text = "0"
        Me.txtTopUpAmount8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount8.Visible = False
        '
        'cmbTopUpYear8
        '
        Me.cmbTopUpYear8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear8.Location = New System.Drawing.Point(10, 242)
        Me.cmbTopUpYear8.Name = "cmbTopUpYear8"
        Me.cmbTopUpYear8.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear8.TabIndex = 178
        Me.cmbTopUpYear8.Visible = False
        '
        'txtTopUpSumAssured7
        '
        Me.txtTopUpSumAssured7.Enabled = False
        Me.txtTopUpSumAssured7.Location = New System.Drawing.Point(276, 214)
        Me.txtTopUpSumAssured7.Name = "txtTopUpSumAssured7"
        Me.txtTopUpSumAssured7.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured7.TabIndex = 176
        Me.txtTopUpSumAssured7.Text = "0"
        Me.txtTopUpSumAssured7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured7.Visible = False
        '
        'txtTopUpAmount7
        '
        Me.txtTopUpAmount7.Location = New System.Drawing.Point(104, 214)
        Me.txtTopUpAmount7.Name = "txtTopUpAmount7"
        Me.txtTopUpAmount7.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount7.TabIndex = 174
        Me.txtTopUpAmount7.Text = "0"
        Me.txtTopUpAmount7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount7.Visible = False
        '
        'cmbTopUpYear7
        '
        Me.cmbTopUpYear7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear7.Location = New System.Drawing.Point(10, 214)
        Me.cmbTopUpYear7.Name = "cmbTopUpYear7"
        Me.cmbTopUpYear7.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear7.TabIndex = 173
        Me.cmbTopUpYear7.Visible = False
        '
        'txtTopUpSumAssured6
        '
        Me.txtTopUpSumAssured6.Enabled = False
        Me.txtTopUpSumAssured6.Location = New System.Drawing.Point(276, 188)
        Me.txtTopUpSumAssured6.Name = "txtTopUpSumAssured6"
        Me.txtTopUpSumAssured6.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured6.TabIndex = 171
        Me.txtTopUpSumAssured6.Text = "0"
        Me.txtTopUpSumAssured6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured6.Visible = False
        '
        'txtTopUpAmount6
        '
        Me.txtTopUpAmount6.Location = New System.Drawing.Point(104, 188)
        Me.txtTopUpAmount6.Name = "txtTopUpAmount6"
        Me.txtTopUpAmount6.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount6.TabIndex = 169
        Me.txtTopUpAmount6.Text = "0"
        Me.txtTopUpAmount6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount6.Visible = False
        '
        'cmbTopUpYear6
        '
        Me.cmbTopUpYear6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear6.Location = New System.Drawing.Point(10, 188)
        Me.cmbTopUpYear6.Name = "cmbTopUpYear6"
        Me.cmbTopUpYear6.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear6.TabIndex = 168
        Me.cmbTopUpYear6.Visible = False
        '
        'txtTopUpSumAssured5
        '
        Me.txtTopUpSumAssured5.Enabled = False
        Me.txtTopUpSumAssured5.Location = New System.Drawing.Point(276, 160)
        Me.txtTopUpSumAssured5.Name = "txtTopUpSumAssured5"
        Me.txtTopUpSumAssured5.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured5.TabIndex = 166
        Me.txtTopUpSumAssured5.Text = "0"
        Me.txtTopUpSumAssured5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured5.Visible = False
        '
        'txtTopUpAmount5
        '
        Me.txtTopUpAmount5.Location = New System.Drawing.Point(104, 160)
        Me.txtTopUpAmount5.Name = "txtTopUpAmount5"
        Me.txtTopUpAmount5.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount5.TabIndex = 164
        Me.txtTopUpAmount5.Text = "0"
        Me.txtTopUpAmount5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount5.Visible = False
        '
        'cmbTopUpYear5
        '
        Me.cmbTopUpYear5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear5.Location = New System.Drawing.Point(10, 160)
        Me.cmbTopUpYear5.Name = "cmbTopUpYear5"
        Me.cmbTopUpYear5.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear5.TabIndex = 163
        Me.cmbTopUpYear5.Visible = False
        '
        'txtTopUpSumAssured4
        '
        Me.txtTopUpSumAssured4.Enabled = False
        Me.txtTopUpSumAssured4.Location = New System.Drawing.Point(276, 134)
        Me.txtTopUpSumAssured4.Name = "txtTopUpSumAssured4"
        Me.txtTopUpSumAssured4.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured4.TabIndex = 161
        Me.txtTopUpSumAssured4.Text = "0"
        Me.txtTopUpSumAssured4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured4.Visible = False
        '
        'txtTopUpAmount4
        '
        Me.txtTopUpAmount4.Location = New System.Drawing.Point(104, 134)
        Me.txtTopUpAmount4.Name = "txtTopUpAmount4"
        Me.txtTopUpAmount4.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount4.TabIndex = 159
        Me.txtTopUpAmount4.Text = "0"
        Me.txtTopUpAmount4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount4.Visible = False
        '
        'cmbTopUpYear4
        '
        Me.cmbTopUpYear4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear4.Location = New System.Drawing.Point(10, 134)
        Me.cmbTopUpYear4.Name = "cmbTopUpYear4"
        Me.cmbTopUpYear4.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear4.TabIndex = 158
        Me.cmbTopUpYear4.Visible = False
        '
        'txtTopUpSumAssured3
        '
        Me.txtTopUpSumAssured3.Enabled = False
        Me.txtTopUpSumAssured3.Location = New System.Drawing.Point(276, 106)
        Me.txtTopUpSumAssured3.Name = "txtTopUpSumAssured3"
        Me.txtTopUpSumAssured3.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured3.TabIndex = 156
        Me.txtTopUpSumAssured3.Text = "0"
        Me.txtTopUpSumAssured3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured3.Visible = False
        '
        'txtTopUpAmount3
        '
        Me.txtTopUpAmount3.Location = New System.Drawing.Point(104, 106)
        Me.txtTopUpAmount3.Name = "txtTopUpAmount3"
        Me.txtTopUpAmount3.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount3.TabIndex = 154
        Me.txtTopUpAmount3.Text = "0"
        Me.txtTopUpAmount3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount3.Visible = False
        '
        'cmbTopUpYear3
        '
        Me.cmbTopUpYear3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear3.Location = New System.Drawing.Point(10, 106)
        Me.cmbTopUpYear3.Name = "cmbTopUpYear3"
        Me.cmbTopUpYear3.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear3.TabIndex = 153
        Me.cmbTopUpYear3.Visible = False
        '
        'txtTopUpSumAssured2
        '
        Me.txtTopUpSumAssured2.Enabled = False
        Me.txtTopUpSumAssured2.Location = New System.Drawing.Point(276, 80)
        Me.txtTopUpSumAssured2.Name = "txtTopUpSumAssured2"
        Me.txtTopUpSumAssured2.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured2.TabIndex = 151
        Me.txtTopUpSumAssured2.Text = "0"
        Me.txtTopUpSumAssured2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpSumAssured2.Visible = False
        '
        'txtTopUpAmount2
        '
        Me.txtTopUpAmount2.Location = New System.Drawing.Point(104, 80)
        Me.txtTopUpAmount2.Name = "txtTopUpAmount2"
        Me.txtTopUpAmount2.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount2.TabIndex = 149
        Me.txtTopUpAmount2.Text = "0"
        Me.txtTopUpAmount2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTopUpAmount2.Visible = False
        '
        'cmbTopUpYear2
        '
        Me.cmbTopUpYear2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear2.Location = New System.Drawing.Point(10, 80)
        Me.cmbTopUpYear2.Name = "cmbTopUpYear2"
        Me.cmbTopUpYear2.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear2.TabIndex = 148
        Me.cmbTopUpYear2.Visible = False
        '
        'btnTopUpAdd
        '
        Me.btnTopUpAdd.Location = New System.Drawing.Point(368, 54)
        Me.btnTopUpAdd.Name = "btnTopUpAdd"
        Me.btnTopUpAdd.Size = New System.Drawing.Size(50, 18)
        Me.btnTopUpAdd.TabIndex = 147
        Me.btnTopUpAdd.Tag = "1"
        Me.btnTopUpAdd.Text = "Add"
        '
        'txtTopUpSumAssured1
        '
        Me.txtTopUpSumAssured1.Enabled = False
        Me.txtTopUpSumAssured1.Location = New System.Drawing.Point(276, 52)
        Me.txtTopUpSumAssured1.Name = "txtTopUpSumAssured1"
        Me.txtTopUpSumAssured1.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpSumAssured1.TabIndex = 145
        Me.txtTopUpSumAssured1.Text = "0"
        Me.txtTopUpSumAssured1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTopUpAmount1
        '
        Me.txtTopUpAmount1.Location = New System.Drawing.Point(104, 52)
        Me.txtTopUpAmount1.Name = "txtTopUpAmount1"
        Me.txtTopUpAmount1.Size = New System.Drawing.Size(84, 20)
        Me.txtTopUpAmount1.TabIndex = 143
        Me.txtTopUpAmount1.Text = "0"
        Me.txtTopUpAmount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbTopUpYear1
        '
        Me.cmbTopUpYear1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpYear1.Location = New System.Drawing.Point(10, 52)
        Me.cmbTopUpYear1.Name = "cmbTopUpYear1"
        Me.cmbTopUpYear1.Size = New System.Drawing.Size(92, 21)
        Me.cmbTopUpYear1.TabIndex = 142
        '
        'lblTopUpSumAssured
        '
        Me.lblTopUpSumAssured.Location = New System.Drawing.Point(276, 8)
        Me.lblTopUpSumAssured.Name = "lblTopUpSumAssured"
        Me.lblTopUpSumAssured.Size = New System.Drawing.Size(84, 40)
        Me.lblTopUpSumAssured.TabIndex = 140
        Me.lblTopUpSumAssured.Text = "Total Sum Assured"
        Me.lblTopUpSumAssured.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopUpSumAssuredOption
        '
        Me.lblTopUpSumAssuredOption.Location = New System.Drawing.Point(190, 8)
        Me.lblTopUpSumAssuredOption.Name = "lblTopUpSumAssuredOption"
        Me.lblTopUpSumAssuredOption.Size = New System.Drawing.Size(84, 40)
        Me.lblTopUpSumAssuredOption.TabIndex = 139
        Me.lblTopUpSumAssuredOption.Text = "Sum Assured Option"
        Me.lblTopUpSumAssuredOption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopUpAmount
        '
        Me.lblTopUpAmount.Location = New System.Drawing.Point(104, 8)
        Me.lblTopUpAmount.Name = "lblTopUpAmount"
        Me.lblTopUpAmount.Size = New System.Drawing.Size(84, 40)
        Me.lblTopUpAmount.TabIndex = 138
        Me.lblTopUpAmount.Text = "Topup Amount"
        Me.lblTopUpAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopUpYear
        '
        Me.lblTopUpYear.Location = New System.Drawing.Point(10, 8)
        Me.lblTopUpYear.Name = "lblTopUpYear"
        Me.lblTopUpYear.Size = New System.Drawing.Size(92, 40)
        Me.lblTopUpYear.TabIndex = 137
        Me.lblTopUpYear.Text = "Year"
        Me.lblTopUpYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTopUpClear
        '
        Me.btnTopUpClear.Location = New System.Drawing.Point(143, 326)
        Me.btnTopUpClear.Name = "btnTopUpClear"
        Me.btnTopUpClear.Size = New System.Drawing.Size(86, 24)
        Me.btnTopUpClear.TabIndex = 195
        Me.btnTopUpClear.Text = "Clear"
        '
        'btnTopUpSave
        '
        Me.btnTopUpSave.Location = New System.Drawing.Point(51, 326)
        Me.btnTopUpSave.Name = "btnTopUpSave"
        Me.btnTopUpSave.Size = New System.Drawing.Size(86, 24)
        Me.btnTopUpSave.TabIndex = 193
        Me.btnTopUpSave.Text = "Save"
        '
        'cmbTopUpSumAssuredOption1
        '
        Me.cmbTopUpSumAssuredOption1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption1.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption1.Location = New System.Drawing.Point(190, 52)
        Me.cmbTopUpSumAssuredOption1.Name = "cmbTopUpSumAssuredOption1"
        Me.cmbTopUpSumAssuredOption1.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption1.TabIndex = 196
        '
        'cmbTopUpSumAssuredOption2
        '
        Me.cmbTopUpSumAssuredOption2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption2.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption2.Location = New System.Drawing.Point(190, 80)
        Me.cmbTopUpSumAssuredOption2.Name = "cmbTopUpSumAssuredOption2"
        Me.cmbTopUpSumAssuredOption2.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption2.TabIndex = 197
        Me.cmbTopUpSumAssuredOption2.Visible = False
        '
        'cmbTopUpSumAssuredOption3
        '
        Me.cmbTopUpSumAssuredOption3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption3.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption3.Location = New System.Drawing.Point(190, 106)
        Me.cmbTopUpSumAssuredOption3.Name = "cmbTopUpSumAssuredOption3"
        Me.cmbTopUpSumAssuredOption3.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption3.TabIndex = 198
        Me.cmbTopUpSumAssuredOption3.Visible = False
        '
        'cmbTopUpSumAssuredOption4
        '
        Me.cmbTopUpSumAssuredOption4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption4.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption4.Location = New System.Drawing.Point(190, 134)
        Me.cmbTopUpSumAssuredOption4.Name = "cmbTopUpSumAssuredOption4"
        Me.cmbTopUpSumAssuredOption4.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption4.TabIndex = 199
        Me.cmbTopUpSumAssuredOption4.Visible = False
        '
        'cmbTopUpSumAssuredOption5
        '
        Me.cmbTopUpSumAssuredOption5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption5.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption5.Location = New System.Drawing.Point(190, 160)
        Me.cmbTopUpSumAssuredOption5.Name = "cmbTopUpSumAssuredOption5"
        Me.cmbTopUpSumAssuredOption5.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption5.TabIndex = 200
        Me.cmbTopUpSumAssuredOption5.Visible = False
        '
        'cmbTopUpSumAssuredOption6
        '
        Me.cmbTopUpSumAssuredOption6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption6.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption6.Location = New System.Drawing.Point(190, 188)
        Me.cmbTopUpSumAssuredOption6.Name = "cmbTopUpSumAssuredOption6"
        Me.cmbTopUpSumAssuredOption6.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption6.TabIndex = 201
        Me.cmbTopUpSumAssuredOption6.Visible = False
        '
        'cmbTopUpSumAssuredOption7
        '
        Me.cmbTopUpSumAssuredOption7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption7.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption7.Location = New System.Drawing.Point(190, 214)
        Me.cmbTopUpSumAssuredOption7.Name = "cmbTopUpSumAssuredOption7"
        Me.cmbTopUpSumAssuredOption7.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption7.TabIndex = 202
        Me.cmbTopUpSumAssuredOption7.Visible = False
        '
        'cmbTopUpSumAssuredOption8
        '
        Me.cmbTopUpSumAssuredOption8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption8.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption8.Location = New System.Drawing.Point(190, 242)
        Me.cmbTopUpSumAssuredOption8.Name = "cmbTopUpSumAssuredOption8"
        Me.cmbTopUpSumAssuredOption8.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption8.TabIndex = 203
        Me.cmbTopUpSumAssuredOption8.Visible = False
        '
        'cmbTopUpSumAssuredOption9
        '
        Me.cmbTopUpSumAssuredOption9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption9.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption9.Location = New System.Drawing.Point(190, 268)
        Me.cmbTopUpSumAssuredOption9.Name = "cmbTopUpSumAssuredOption9"
        Me.cmbTopUpSumAssuredOption9.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption9.TabIndex = 204
        Me.cmbTopUpSumAssuredOption9.Visible = False
        '
        'cmbTopUpSumAssuredOption10
        '
        Me.cmbTopUpSumAssuredOption10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTopUpSumAssuredOption10.Items.AddRange(New Object() {"125", "500"})
        Me.cmbTopUpSumAssuredOption10.Location = New System.Drawing.Point(190, 296)
        Me.cmbTopUpSumAssuredOption10.Name = "cmbTopUpSumAssuredOption10"
        Me.cmbTopUpSumAssuredOption10.Size = New System.Drawing.Size(84, 21)
        Me.cmbTopUpSumAssuredOption10.TabIndex = 205
        Me.cmbTopUpSumAssuredOption10.Visible = False
        '
        'btnTopUpCancel
        '
        Me.btnTopUpCancel.Location = New System.Drawing.Point(235, 326)
        Me.btnTopUpCancel.Name = "btnTopUpCancel"
        Me.btnTopUpCancel.Size = New System.Drawing.Size(86, 24)
        Me.btnTopUpCancel.TabIndex = 206
        Me.btnTopUpCancel.Text = "Cancel"
        '
        'frmTopUpNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(428, 360)
        Me.Controls.Add(Me.btnTopUpCancel)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption10)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption9)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption8)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption7)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption6)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption5)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption4)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption3)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption2)
        Me.Controls.Add(Me.cmbTopUpSumAssuredOption1)
        Me.Controls.Add(Me.btnTopUpClear)
        Me.Controls.Add(Me.btnTopUpSave)
        Me.Controls.Add(Me.txtTopUpSumAssured10)
        Me.Controls.Add(Me.txtTopUpAmount10)
        Me.Controls.Add(Me.txtTopUpSumAssured9)
        Me.Controls.Add(Me.txtTopUpAmount9)
        Me.Controls.Add(Me.txtTopUpSumAssured8)
        Me.Controls.Add(Me.txtTopUpAmount8)
        Me.Controls.Add(Me.txtTopUpSumAssured7)
        Me.Controls.Add(Me.txtTopUpAmount7)
        Me.Controls.Add(Me.txtTopUpSumAssured6)
        Me.Controls.Add(Me.txtTopUpAmount6)
        Me.Controls.Add(Me.txtTopUpSumAssured5)
        Me.Controls.Add(Me.txtTopUpAmount5)
        Me.Controls.Add(Me.txtTopUpSumAssured4)
        Me.Controls.Add(Me.txtTopUpAmount4)
        Me.Controls.Add(Me.txtTopUpSumAssured3)
        Me.Controls.Add(Me.txtTopUpAmount3)
        Me.Controls.Add(Me.txtTopUpSumAssured2)
        Me.Controls.Add(Me.txtTopUpAmount2)
        Me.Controls.Add(Me.txtTopUpSumAssured1)
        Me.Controls.Add(Me.txtTopUpAmount1)
        Me.Controls.Add(Me.cmbTopUpYear10)
        Me.Controls.Add(Me.cmbTopUpYear9)
        Me.Controls.Add(Me.cmbTopUpYear8)
        Me.Controls.Add(Me.cmbTopUpYear7)
        Me.Controls.Add(Me.cmbTopUpYear6)
        Me.Controls.Add(Me.cmbTopUpYear5)
        Me.Controls.Add(Me.cmbTopUpYear4)
        Me.Controls.Add(Me.cmbTopUpYear3)
        Me.Controls.Add(Me.cmbTopUpYear2)
        Me.Controls.Add(Me.btnTopUpAdd)
        Me.Controls.Add(Me.cmbTopUpYear1)
        Me.Controls.Add(Me.lblTopUpSumAssured)
        Me.Controls.Add(Me.lblTopUpSumAssuredOption)
        Me.Controls.Add(Me.lblTopUpAmount)
        Me.Controls.Add(Me.lblTopUpYear)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTopUpNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Top UP"
        Me.ResumeLayout(False)

    End Sub

End Class
