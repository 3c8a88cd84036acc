<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTopUpEasyRet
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtSecuredFund10 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount10 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear10 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund9 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount9 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear9 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund8 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount8 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear8 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund7 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount7 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear7 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund6 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount6 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear6 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund5 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount5 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear5 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund4 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount4 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear4 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund3 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount3 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear3 = New System.Windows.Forms.ComboBox
        Me.txtSecuredFund2 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount2 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear2 = New System.Windows.Forms.ComboBox
        Me.btnTopUpAdd = New System.Windows.Forms.Button
        Me.txtSecuredFund1 = New System.Windows.Forms.TextBox
        Me.txtTopUpAmount1 = New System.Windows.Forms.TextBox
        Me.cmbTopUpYear1 = New System.Windows.Forms.ComboBox
        Me.lblTopUpSumAssured = New System.Windows.Forms.Label
        Me.lblTopUpSumAssuredOption = New System.Windows.Forms.Label
        Me.lblTopUpAmount = New System.Windows.Forms.Label
        Me.lblTopUpYear = New System.Windows.Forms.Label
        Me.btnTopUpClear = New System.Windows.Forms.Button
        Me.btnTopUpSave = New System.Windows.Forms.Button
        Me.btnTopUpCancel = New System.Windows.Forms.Button
        Me.txtBalancedFund1 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund2 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund3 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund4 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund5 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund6 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund7 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund8 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund9 = New System.Windows.Forms.TextBox
        Me.txtBalancedFund10 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtSecuredFund10
        '
        Me.txtSecuredFund10.Location = New System.Drawing.Point(276, 296)
        Me.txtSecuredFund10.Name = "txtSecuredFund10"
        Me.txtSecuredFund10.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund10.TabIndex = 191
        Me.txtSecuredFund10.Text = "0"
        Me.txtSecuredFund10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund10.Visible = False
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
        'txtSecuredFund9
        '
        Me.txtSecuredFund9.Location = New System.Drawing.Point(276, 268)
        Me.txtSecuredFund9.Name = "txtSecuredFund9"
        Me.txtSecuredFund9.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund9.TabIndex = 186
        Me.txtSecuredFund9.Text = "0"
        Me.txtSecuredFund9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund9.Visible = False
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
        'txtSecuredFund8
        '
        Me.txtSecuredFund8.Location = New System.Drawing.Point(276, 242)
        Me.txtSecuredFund8.Name = "txtSecuredFund8"
        Me.txtSecuredFund8.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund8.TabIndex = 181
        Me.txtSecuredFund8.Text = "0"
        Me.txtSecuredFund8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund8.Visible = False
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
        'txtSecuredFund7
        '
        Me.txtSecuredFund7.Location = New System.Drawing.Point(276, 214)
        Me.txtSecuredFund7.Name = "txtSecuredFund7"
        Me.txtSecuredFund7.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund7.TabIndex = 176
        Me.txtSecuredFund7.Text = "0"
        Me.txtSecuredFund7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund7.Visible = False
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
        'txtSecuredFund6
        '
        Me.txtSecuredFund6.Location = New System.Drawing.Point(276, 188)
        Me.txtSecuredFund6.Name = "txtSecuredFund6"
        Me.txtSecuredFund6.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund6.TabIndex = 171
        Me.txtSecuredFund6.Text = "0"
        Me.txtSecuredFund6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund6.Visible = False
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
        'txtSecuredFund5
        '
        Me.txtSecuredFund5.Location = New System.Drawing.Point(276, 160)
        Me.txtSecuredFund5.Name = "txtSecuredFund5"
        Me.txtSecuredFund5.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund5.TabIndex = 166
        Me.txtSecuredFund5.Text = "0"
        Me.txtSecuredFund5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund5.Visible = False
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
        'txtSecuredFund4
        '
        Me.txtSecuredFund4.Location = New System.Drawing.Point(276, 134)
        Me.txtSecuredFund4.Name = "txtSecuredFund4"
        Me.txtSecuredFund4.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund4.TabIndex = 161
        Me.txtSecuredFund4.Text = "0"
        Me.txtSecuredFund4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund4.Visible = False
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
        'txtSecuredFund3
        '
        Me.txtSecuredFund3.Location = New System.Drawing.Point(276, 106)
        Me.txtSecuredFund3.Name = "txtSecuredFund3"
        Me.txtSecuredFund3.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund3.TabIndex = 156
        Me.txtSecuredFund3.Text = "0"
        Me.txtSecuredFund3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund3.Visible = False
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
        'txtSecuredFund2
        '
        Me.txtSecuredFund2.Location = New System.Drawing.Point(276, 80)
        Me.txtSecuredFund2.Name = "txtSecuredFund2"
        Me.txtSecuredFund2.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund2.TabIndex = 151
        Me.txtSecuredFund2.Text = "0"
        Me.txtSecuredFund2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSecuredFund2.Visible = False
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
        'txtSecuredFund1
        '
        Me.txtSecuredFund1.Location = New System.Drawing.Point(276, 52)
        Me.txtSecuredFund1.Name = "txtSecuredFund1"
        Me.txtSecuredFund1.Size = New System.Drawing.Size(84, 20)
        Me.txtSecuredFund1.TabIndex = 145
        Me.txtSecuredFund1.Text = "0"
        Me.txtSecuredFund1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.lblTopUpSumAssured.Text = "Secured Fund"
        Me.lblTopUpSumAssured.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopUpSumAssuredOption
        '
        Me.lblTopUpSumAssuredOption.Location = New System.Drawing.Point(190, 8)
        Me.lblTopUpSumAssuredOption.Name = "lblTopUpSumAssuredOption"
        Me.lblTopUpSumAssuredOption.Size = New System.Drawing.Size(84, 40)
        Me.lblTopUpSumAssuredOption.TabIndex = 139
        Me.lblTopUpSumAssuredOption.Text = "Balanced Fund"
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
        'btnTopUpCancel
        '
        Me.btnTopUpCancel.Location = New System.Drawing.Point(235, 326)
        Me.btnTopUpCancel.Name = "btnTopUpCancel"
        Me.btnTopUpCancel.Size = New System.Drawing.Size(86, 24)
        Me.btnTopUpCancel.TabIndex = 206
        Me.btnTopUpCancel.Text = "Cancel"
        '
        'txtBalancedFund1
        '
        Me.txtBalancedFund1.Location = New System.Drawing.Point(190, 52)
        Me.txtBalancedFund1.Name = "txtBalancedFund1"
        Me.txtBalancedFund1.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund1.TabIndex = 144
        Me.txtBalancedFund1.Text = "0"
        Me.txtBalancedFund1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBalancedFund2
        '
        Me.txtBalancedFund2.Location = New System.Drawing.Point(190, 80)
        Me.txtBalancedFund2.Name = "txtBalancedFund2"
        Me.txtBalancedFund2.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund2.TabIndex = 150
        Me.txtBalancedFund2.Text = "0"
        Me.txtBalancedFund2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund2.Visible = False
        '
        'txtBalancedFund3
        '
        Me.txtBalancedFund3.Location = New System.Drawing.Point(190, 106)
        Me.txtBalancedFund3.Name = "txtBalancedFund3"
        Me.txtBalancedFund3.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund3.TabIndex = 155
        Me.txtBalancedFund3.Text = "0"
        Me.txtBalancedFund3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund3.Visible = False
        '
        'txtBalancedFund4
        '
        Me.txtBalancedFund4.Location = New System.Drawing.Point(190, 134)
        Me.txtBalancedFund4.Name = "txtBalancedFund4"
        Me.txtBalancedFund4.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund4.TabIndex = 160
        Me.txtBalancedFund4.Text = "0"
        Me.txtBalancedFund4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund4.Visible = False
        '
        'txtBalancedFund5
        '
        Me.txtBalancedFund5.Location = New System.Drawing.Point(190, 160)
        Me.txtBalancedFund5.Name = "txtBalancedFund5"
        Me.txtBalancedFund5.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund5.TabIndex = 165
        Me.txtBalancedFund5.Text = "0"
        Me.txtBalancedFund5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund5.Visible = False
        '
        'txtBalancedFund6
        '
        Me.txtBalancedFund6.Location = New System.Drawing.Point(190, 188)
        Me.txtBalancedFund6.Name = "txtBalancedFund6"
        Me.txtBalancedFund6.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund6.TabIndex = 170
        Me.txtBalancedFund6.Text = "0"
        Me.txtBalancedFund6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund6.Visible = False
        '
        'txtBalancedFund7
        '
        Me.txtBalancedFund7.Location = New System.Drawing.Point(190, 214)
        Me.txtBalancedFund7.Name = "txtBalancedFund7"
        Me.txtBalancedFund7.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund7.TabIndex = 175
        Me.txtBalancedFund7.Text = "0"
        Me.txtBalancedFund7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund7.Visible = False
        '
        'txtBalancedFund8
        '
        Me.txtBalancedFund8.Location = New System.Drawing.Point(190, 242)
        Me.txtBalancedFund8.Name = "txtBalancedFund8"
        Me.txtBalancedFund8.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund8.TabIndex = 180
        Me.txtBalancedFund8.Text = "0"
        Me.txtBalancedFund8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund8.Visible = False
        '
        'txtBalancedFund9
        '
        Me.txtBalancedFund9.Location = New System.Drawing.Point(190, 268)
        Me.txtBalancedFund9.Name = "txtBalancedFund9"
        Me.txtBalancedFund9.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund9.TabIndex = 185
        Me.txtBalancedFund9.Text = "0"
        Me.txtBalancedFund9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund9.Visible = False
        '
        'txtBalancedFund10
        '
        Me.txtBalancedFund10.Location = New System.Drawing.Point(190, 296)
        Me.txtBalancedFund10.Name = "txtBalancedFund10"
        Me.txtBalancedFund10.Size = New System.Drawing.Size(84, 20)
        Me.txtBalancedFund10.TabIndex = 190
        Me.txtBalancedFund10.Text = "0"
        Me.txtBalancedFund10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBalancedFund10.Visible = False
        '
        'frmTopUpEasyRet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(428, 360)
        Me.Controls.Add(Me.txtBalancedFund10)
        Me.Controls.Add(Me.txtBalancedFund9)
        Me.Controls.Add(Me.txtBalancedFund8)
        Me.Controls.Add(Me.txtBalancedFund7)
        Me.Controls.Add(Me.txtBalancedFund6)
        Me.Controls.Add(Me.txtBalancedFund5)
        Me.Controls.Add(Me.txtBalancedFund4)
        Me.Controls.Add(Me.txtBalancedFund3)
        Me.Controls.Add(Me.txtBalancedFund2)
        Me.Controls.Add(Me.txtBalancedFund1)
        Me.Controls.Add(Me.btnTopUpCancel)
        Me.Controls.Add(Me.btnTopUpClear)
        Me.Controls.Add(Me.btnTopUpSave)
        Me.Controls.Add(Me.txtSecuredFund10)
        Me.Controls.Add(Me.txtTopUpAmount10)
        Me.Controls.Add(Me.txtSecuredFund9)
        Me.Controls.Add(Me.txtTopUpAmount9)
        Me.Controls.Add(Me.txtSecuredFund8)
        Me.Controls.Add(Me.txtTopUpAmount8)
        Me.Controls.Add(Me.txtSecuredFund7)
        Me.Controls.Add(Me.txtTopUpAmount7)
        Me.Controls.Add(Me.txtSecuredFund6)
        Me.Controls.Add(Me.txtTopUpAmount6)
        Me.Controls.Add(Me.txtSecuredFund5)
        Me.Controls.Add(Me.txtTopUpAmount5)
        Me.Controls.Add(Me.txtSecuredFund4)
        Me.Controls.Add(Me.txtTopUpAmount4)
        Me.Controls.Add(Me.txtSecuredFund3)
        Me.Controls.Add(Me.txtTopUpAmount3)
        Me.Controls.Add(Me.txtSecuredFund2)
        Me.Controls.Add(Me.txtTopUpAmount2)
        Me.Controls.Add(Me.txtSecuredFund1)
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
        Me.Name = "frmTopUpEasyRet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Top UP"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTopUpAmount10 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear10 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount9 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount8 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear8 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount7 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear7 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount6 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear6 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount5 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTopUpAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbTopUpYear1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTopUpSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblTopUpSumAssuredOption As System.Windows.Forms.Label
    Friend WithEvents lblTopUpAmount As System.Windows.Forms.Label
    Friend WithEvents lblTopUpYear As System.Windows.Forms.Label
    Friend WithEvents btnTopUpAdd As System.Windows.Forms.Button
    Friend WithEvents btnTopUpClear As System.Windows.Forms.Button
    Friend WithEvents btnTopUpSave As System.Windows.Forms.Button
    Friend WithEvents btnTopUpCancel As System.Windows.Forms.Button
    Friend WithEvents txtBalancedFund1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund5 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund6 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund7 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund8 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund9 As System.Windows.Forms.TextBox
    Friend WithEvents txtBalancedFund10 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund10 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund9 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund8 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund7 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund6 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSecuredFund1 As System.Windows.Forms.TextBox

End Class
