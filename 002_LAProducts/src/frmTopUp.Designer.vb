Partial Class frmTopUp
#Region " Windows Form Designer generated code "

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

    Friend WithEvents txtPLPPreserver5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth5 As System.Windows.Forms.TextBox
    Friend WithEvents btnPLPAdd As System.Windows.Forms.Button
    Friend WithEvents lblPLPPreserver As System.Windows.Forms.Label
    Friend WithEvents lblPLPProtecter As System.Windows.Forms.Label
    Friend WithEvents lblPLPBalance As System.Windows.Forms.Label
    Friend WithEvents lblPLPGrowth As System.Windows.Forms.Label
    Friend WithEvents lblPLPWithDrawalYear As System.Windows.Forms.Label
    Friend WithEvents cmbPLPWithDrawalYear5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnPLPClear As System.Windows.Forms.Button
    Friend WithEvents btnPLPCancel As System.Windows.Forms.Button
    Friend WithEvents btnPLPSave As System.Windows.Forms.Button
    Friend WithEvents txtPLPPreserver10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth10 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear10 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth9 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth8 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear8 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth7 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear7 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLPPreserver6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPProtecter6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPBalance6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLPGrowth6 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLPWithDrawalYear6 As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPLPPreserver10 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter10 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance10 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth10 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear10 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver9 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter9 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance9 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth9 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear9 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver8 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter8 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance8 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth8 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear8 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver7 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter7 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance7 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth7 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear7 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver6 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter6 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance6 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth6 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear6 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver5 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter5 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance5 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth5 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear5 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver4 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter4 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance4 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth4 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear4 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver3 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter3 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance3 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth3 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear3 = New System.Windows.Forms.ComboBox
        Me.txtPLPPreserver2 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter2 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance2 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth2 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear2 = New System.Windows.Forms.ComboBox
        Me.btnPLPAdd = New System.Windows.Forms.Button
        Me.txtPLPPreserver1 = New System.Windows.Forms.TextBox
        Me.txtPLPProtecter1 = New System.Windows.Forms.TextBox
        Me.txtPLPBalance1 = New System.Windows.Forms.TextBox
        Me.txtPLPGrowth1 = New System.Windows.Forms.TextBox
        Me.cmbPLPWithDrawalYear1 = New System.Windows.Forms.ComboBox
        Me.lblPLPPreserver = New System.Windows.Forms.Label
        Me.lblPLPProtecter = New System.Windows.Forms.Label
        Me.lblPLPBalance = New System.Windows.Forms.Label
        Me.lblPLPGrowth = New System.Windows.Forms.Label
        Me.lblPLPWithDrawalYear = New System.Windows.Forms.Label
        Me.btnPLPClear = New System.Windows.Forms.Button
        Me.btnPLPCancel = New System.Windows.Forms.Button
        Me.btnPLPSave = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtPLPPreserver10
        '
        Me.txtPLPPreserver10.Location = New System.Drawing.Point(362, 296)
        Me.txtPLPPreserver10.Name = "txtPLPPreserver10"
        Me.txtPLPPreserver10.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver10.TabIndex = 192
        Me.txtPLPPreserver10.Text = "0"
        Me.txtPLPPreserver10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver10.Visible = False
        '
        'txtPLPProtecter10
        '
        Me.txtPLPProtecter10.Location = New System.Drawing.Point(276, 296)
        Me.txtPLPProtecter10.Name = "txtPLPProtecter10"
        Me.txtPLPProtecter10.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter10.TabIndex = 191
        Me.txtPLPProtecter10.Text = "0"
        Me.txtPLPProtecter10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter10.Visible = False
        '
        'txtPLPBalance10
        '
        Me.txtPLPBalance10.Location = New System.Drawing.Point(190, 296)
        Me.txtPLPBalance10.Name = "txtPLPBalance10"
        Me.txtPLPBalance10.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance10.TabIndex = 190
        Me.txtPLPBalance10.Text = "0"
        Me.txtPLPBalance10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance10.Visible = False
        '
        'txtPLPGrowth10
        '
        Me.txtPLPGrowth10.Location = New System.Drawing.Point(104, 296)
        Me.txtPLPGrowth10.Name = "txtPLPGrowth10"
        Me.txtPLPGrowth10.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth10.TabIndex = 189
        Me.txtPLPGrowth10.Text = "0"
        Me.txtPLPGrowth10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth10.Visible = False
        '
        'cmbPLPWithDrawalYear10
        '
        Me.cmbPLPWithDrawalYear10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear10.Location = New System.Drawing.Point(10, 296)
        Me.cmbPLPWithDrawalYear10.Name = "cmbPLPWithDrawalYear10"
        Me.cmbPLPWithDrawalYear10.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear10.TabIndex = 188
        Me.cmbPLPWithDrawalYear10.Visible = False
        '
        'txtPLPPreserver9
        '
        Me.txtPLPPreserver9.Location = New System.Drawing.Point(362, 268)
        Me.txtPLPPreserver9.Name = "txtPLPPreserver9"
        Me.txtPLPPreserver9.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver9.TabIndex = 187
        Me.txtPLPPreserver9.Text = "0"
        Me.txtPLPPreserver9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver9.Visible = False
        '
        'txtPLPProtecter9
        '
        Me.txtPLPProtecter9.Location = New System.Drawing.Point(276, 268)
        Me.txtPLPProtecter9.Name = "txtPLPProtecter9"
        Me.txtPLPProtecter9.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter9.TabIndex = 186
        Me.txtPLPProtecter9.Text = "0"
        Me.txtPLPProtecter9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter9.Visible = False
        '
        'txtPLPBalance9
        '
        Me.txtPLPBalance9.Location = New System.Drawing.Point(190, 268)
        Me.txtPLPBalance9.Name = "txtPLPBalance9"
        Me.txtPLPBalance9.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance9.TabIndex = 185
        Me.txtPLPBalance9.Text = "0"
        Me.txtPLPBalance9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance9.Visible = False
        '
        'txtPLPGrowth9
        '
        Me.txtPLPGrowth9.Location = New System.Drawing.Point(104, 268)
        Me.txtPLPGrowth9.Name = "txtPLPGrowth9"
        Me.txtPLPGrowth9.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth9.TabIndex = 184
        Me.txtPLPGrowth9.Text = "0"
        Me.txtPLPGrowth9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth9.Visible = False
        '
        'cmbPLPWithDrawalYear9
        '
        Me.cmbPLPWithDrawalYear9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear9.Location = New System.Drawing.Point(10, 268)
        Me.cmbPLPWithDrawalYear9.Name = "cmbPLPWithDrawalYear9"
        Me.cmbPLPWithDrawalYear9.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear9.TabIndex = 183
        Me.cmbPLPWithDrawalYear9.Visible = False
        '
        'txtPLPPreserver8
        '
        Me.txtPLPPreserver8.Location = New System.Drawing.Point(362, 242)
        Me.txtPLPPreserver8.Name = "txtPLPPreserver8"
        Me.txtPLPPreserver8.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver8.TabIndex = 182
        Me.txtPLPPreserver8.Text = "0"
        Me.txtPLPPreserver8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver8.Visible = False
        '
        'txtPLPProtecter8
        '
        Me.txtPLPProtecter8.Location = New System.Drawing.Point(276, 242)
        Me.txtPLPProtecter8.Name = "txtPLPProtecter8"
        Me.txtPLPProtecter8.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter8.TabIndex = 181
        Me.txtPLPProtecter8.Text = "0"
        Me.txtPLPProtecter8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter8.Visible = False
        '
        'txtPLPBalance8
        '
        Me.txtPLPBalance8.Location = New System.Drawing.Point(190, 242)
        Me.txtPLPBalance8.Name = "txtPLPBalance8"
        Me.txtPLPBalance8.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance8.TabIndex = 180
        Me.txtPLPBalance8.Text = "0"
        Me.txtPLPBalance8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance8.Visible = False
        '
        'txtPLPGrowth8
        '
        Me.txtPLPGrowth8.Location = New System.Drawing.Point(104, 242)
        Me.txtPLPGrowth8.Name = "txtPLPGrowth8"
        Me.txtPLPGrowth8.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth8.TabIndex = 179
        Me.txtPLPGrowth8.Text = "0"
        Me.txtPLPGrowth8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth8.Visible = False
        '
        'cmbPLPWithDrawalYear8
        '
        Me.cmbPLPWithDrawalYear8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear8.Location = New System.Drawing.Point(10, 242)
        Me.cmbPLPWithDrawalYear8.Name = "cmbPLPWithDrawalYear8"
        Me.cmbPLPWithDrawalYear8.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear8.TabIndex = 178
        Me.cmbPLPWithDrawalYear8.Visible = False
        '
        'txtPLPPreserver7
        '
        Me.txtPLPPreserver7.Location = New System.Drawing.Point(362, 214)
        Me.txtPLPPreserver7.Name = "txtPLPPreserver7"
        Me.txtPLPPreserver7.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver7.TabIndex = 177
        Me.txtPLPPreserver7.Text = "0"
        Me.txtPLPPreserver7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver7.Visible = False
        '
        'txtPLPProtecter7
        '
        Me.txtPLPProtecter7.Location = New System.Drawing.Point(276, 214)
        Me.txtPLPProtecter7.Name = "txtPLPProtecter7"
        Me.txtPLPProtecter7.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter7.TabIndex = 176
        Me.txtPLPProtecter7.Text = "0"
        Me.txtPLPProtecter7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter7.Visible = False
        '
        'txtPLPBalance7
        '
        Me.txtPLPBalance7.Location = New System.Drawing.Point(190, 214)
        Me.txtPLPBalance7.Name = "txtPLPBalance7"
        Me.txtPLPBalance7.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance7.TabIndex = 175
        Me.txtPLPBalance7.Text = "0"
        Me.txtPLPBalance7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance7.Visible = False
        '
        'txtPLPGrowth7
        '
        Me.txtPLPGrowth7.Location = New System.Drawing.Point(104, 214)
        Me.txtPLPGrowth7.Name = "txtPLPGrowth7"
        Me.txtPLPGrowth7.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth7.TabIndex = 174
        Me.txtPLPGrowth7.Text = "0"
        Me.txtPLPGrowth7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth7.Visible = False
        '
        'cmbPLPWithDrawalYear7
        '
        Me.cmbPLPWithDrawalYear7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear7.Location = New System.Drawing.Point(10, 214)
        Me.cmbPLPWithDrawalYear7.Name = "cmbPLPWithDrawalYear7"
        Me.cmbPLPWithDrawalYear7.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear7.TabIndex = 173
        Me.cmbPLPWithDrawalYear7.Visible = False
        '
        'txtPLPPreserver6
        '
        Me.txtPLPPreserver6.Location = New System.Drawing.Point(362, 188)
        Me.txtPLPPreserver6.Name = "txtPLPPreserver6"
        Me.txtPLPPreserver6.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver6.TabIndex = 172
        Me.txtPLPPreserver6.Text = "0"
        Me.txtPLPPreserver6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver6.Visible = False
        '
        'txtPLPProtecter6
        '
        Me.txtPLPProtecter6.Location = New System.Drawing.Point(276, 188)
        Me.txtPLPProtecter6.Name = "txtPLPProtecter6"
        Me.txtPLPProtecter6.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter6.TabIndex = 171
        Me.txtPLPProtecter6.Text = "0"
        Me.txtPLPProtecter6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter6.Visible = False
        '
        'txtPLPBalance6
        '
        Me.txtPLPBalance6.Location = New System.Drawing.Point(190, 188)
        Me.txtPLPBalance6.Name = "txtPLPBalance6"
        Me.txtPLPBalance6.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance6.TabIndex = 170
        Me.txtPLPBalance6.Text = "0"
        Me.txtPLPBalance6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance6.Visible = False
        '
        'txtPLPGrowth6
        '
        Me.txtPLPGrowth6.Location = New System.Drawing.Point(104, 188)
        Me.txtPLPGrowth6.Name = "txtPLPGrowth6"
        Me.txtPLPGrowth6.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth6.TabIndex = 169
        Me.txtPLPGrowth6.Text = "0"
        Me.txtPLPGrowth6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth6.Visible = False
        '
        'cmbPLPWithDrawalYear6
        '
        Me.cmbPLPWithDrawalYear6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear6.Location = New System.Drawing.Point(10, 188)
        Me.cmbPLPWithDrawalYear6.Name = "cmbPLPWithDrawalYear6"
        Me.cmbPLPWithDrawalYear6.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear6.TabIndex = 168
        Me.cmbPLPWithDrawalYear6.Visible = False
        '
        'txtPLPPreserver5
        '
        Me.txtPLPPreserver5.Location = New System.Drawing.Point(362, 160)
        Me.txtPLPPreserver5.Name = "txtPLPPreserver5"
        Me.txtPLPPreserver5.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver5.TabIndex = 167
        Me.txtPLPPreserver5.Text = "0"
        Me.txtPLPPreserver5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver5.Visible = False
        '
        'txtPLPProtecter5
        '
        Me.txtPLPProtecter5.Location = New System.Drawing.Point(276, 160)
        Me.txtPLPProtecter5.Name = "txtPLPProtecter5"
        Me.txtPLPProtecter5.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter5.TabIndex = 166
        Me.txtPLPProtecter5.Text = "0"
        Me.txtPLPProtecter5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter5.Visible = False
        '
        'txtPLPBalance5
        '
        Me.txtPLPBalance5.Location = New System.Drawing.Point(190, 160)
        Me.txtPLPBalance5.Name = "txtPLPBalance5"
        Me.txtPLPBalance5.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance5.TabIndex = 165
        Me.txtPLPBalance5.Text = "0"
        Me.txtPLPBalance5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance5.Visible = False
        '
        'txtPLPGrowth5
        '
        Me.txtPLPGrowth5.Location = New System.Drawing.Point(104, 160)
        Me.txtPLPGrowth5.Name = "txtPLPGrowth5"
        Me.txtPLPGrowth5.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth5.TabIndex = 164
        Me.txtPLPGrowth5.Text = "0"
        Me.txtPLPGrowth5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth5.Visible = False
        '
        'cmbPLPWithDrawalYear5
        '
        Me.cmbPLPWithDrawalYear5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear5.Location = New System.Drawing.Point(10, 160)
        Me.cmbPLPWithDrawalYear5.Name = "cmbPLPWithDrawalYear5"
        Me.cmbPLPWithDrawalYear5.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear5.TabIndex = 163
        Me.cmbPLPWithDrawalYear5.Visible = False
        '
        'txtPLPPreserver4
        '
        Me.txtPLPPreserver4.Location = New System.Drawing.Point(362, 134)
        Me.txtPLPPreserver4.Name = "txtPLPPreserver4"
        Me.txtPLPPreserver4.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver4.TabIndex = 162
        Me.txtPLPPreserver4.Text = "0"
        Me.txtPLPPreserver4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver4.Visible = False
        '
        'txtPLPProtecter4
        '
        Me.txtPLPProtecter4.Location = New System.Drawing.Point(276, 134)
        Me.txtPLPProtecter4.Name = "txtPLPProtecter4"
        Me.txtPLPProtecter4.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter4.TabIndex = 161
        Me.txtPLPProtecter4.Text = "0"
        Me.txtPLPProtecter4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter4.Visible = False
        '
        'txtPLPBalance4
        '
        Me.txtPLPBalance4.Location = New System.Drawing.Point(190, 134)
        Me.txtPLPBalance4.Name = "txtPLPBalance4"
        Me.txtPLPBalance4.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance4.TabIndex = 160
        Me.txtPLPBalance4.Text = "0"
        Me.txtPLPBalance4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance4.Visible = False
        '
        'txtPLPGrowth4
        '
        Me.txtPLPGrowth4.Location = New System.Drawing.Point(104, 134)
        Me.txtPLPGrowth4.Name = "txtPLPGrowth4"
        Me.txtPLPGrowth4.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth4.TabIndex = 159
        Me.txtPLPGrowth4.Text = "0"
        Me.txtPLPGrowth4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth4.Visible = False
        '
        'cmbPLPWithDrawalYear4
        '
        Me.cmbPLPWithDrawalYear4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear4.Location = New System.Drawing.Point(10, 134)
        Me.cmbPLPWithDrawalYear4.Name = "cmbPLPWithDrawalYear4"
        Me.cmbPLPWithDrawalYear4.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear4.TabIndex = 158
        Me.cmbPLPWithDrawalYear4.Visible = False
        '
        'txtPLPPreserver3
        '
        Me.txtPLPPreserver3.Location = New System.Drawing.Point(362, 106)
        Me.txtPLPPreserver3.Name = "txtPLPPreserver3"
        Me.txtPLPPreserver3.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver3.TabIndex = 157
        Me.txtPLPPreserver3.Text = "0"
        Me.txtPLPPreserver3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver3.Visible = False
        '
        'txtPLPProtecter3
        '
        Me.txtPLPProtecter3.Location = New System.Drawing.Point(276, 106)
        Me.txtPLPProtecter3.Name = "txtPLPProtecter3"
        Me.txtPLPProtecter3.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter3.TabIndex = 156
        Me.txtPLPProtecter3.Text = "0"
        Me.txtPLPProtecter3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter3.Visible = False
        '
        'txtPLPBalance3
        '
        Me.txtPLPBalance3.Location = New System.Drawing.Point(190, 106)
        Me.txtPLPBalance3.Name = "txtPLPBalance3"
        Me.txtPLPBalance3.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance3.TabIndex = 155
        Me.txtPLPBalance3.Text = "0"
        Me.txtPLPBalance3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance3.Visible = False
        '
        'txtPLPGrowth3
        '
        Me.txtPLPGrowth3.Location = New System.Drawing.Point(104, 106)
        Me.txtPLPGrowth3.Name = "txtPLPGrowth3"
        Me.txtPLPGrowth3.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth3.TabIndex = 154
        Me.txtPLPGrowth3.Text = "0"
        Me.txtPLPGrowth3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth3.Visible = False
        '
        'cmbPLPWithDrawalYear3
        '
        Me.cmbPLPWithDrawalYear3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear3.Location = New System.Drawing.Point(10, 106)
        Me.cmbPLPWithDrawalYear3.Name = "cmbPLPWithDrawalYear3"
        Me.cmbPLPWithDrawalYear3.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear3.TabIndex = 153
        Me.cmbPLPWithDrawalYear3.Visible = False
        '
        'txtPLPPreserver2
        '
        Me.txtPLPPreserver2.Location = New System.Drawing.Point(362, 80)
        Me.txtPLPPreserver2.Name = "txtPLPPreserver2"
        Me.txtPLPPreserver2.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver2.TabIndex = 152
        Me.txtPLPPreserver2.Text = "0"
        Me.txtPLPPreserver2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPPreserver2.Visible = False
        '
        'txtPLPProtecter2
        '
        Me.txtPLPProtecter2.Location = New System.Drawing.Point(276, 80)
        Me.txtPLPProtecter2.Name = "txtPLPProtecter2"
        Me.txtPLPProtecter2.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter2.TabIndex = 151
        Me.txtPLPProtecter2.Text = "0"
        Me.txtPLPProtecter2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPProtecter2.Visible = False
        '
        'txtPLPBalance2
        '
        Me.txtPLPBalance2.Location = New System.Drawing.Point(190, 80)
        Me.txtPLPBalance2.Name = "txtPLPBalance2"
        Me.txtPLPBalance2.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance2.TabIndex = 150
        Me.txtPLPBalance2.Text = "0"
        Me.txtPLPBalance2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPBalance2.Visible = False
        '
        'txtPLPGrowth2
        '
        Me.txtPLPGrowth2.Location = New System.Drawing.Point(104, 80)
        Me.txtPLPGrowth2.Name = "txtPLPGrowth2"
        Me.txtPLPGrowth2.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth2.TabIndex = 149
        Me.txtPLPGrowth2.Text = "0"
        Me.txtPLPGrowth2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLPGrowth2.Visible = False
        '
        'cmbPLPWithDrawalYear2
        '
        Me.cmbPLPWithDrawalYear2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear2.Location = New System.Drawing.Point(10, 80)
        Me.cmbPLPWithDrawalYear2.Name = "cmbPLPWithDrawalYear2"
        Me.cmbPLPWithDrawalYear2.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear2.TabIndex = 148
        Me.cmbPLPWithDrawalYear2.Visible = False
        '
        'btnPLPAdd
        '
        Me.btnPLPAdd.Location = New System.Drawing.Point(452, 54)
        Me.btnPLPAdd.Name = "btnPLPAdd"
        Me.btnPLPAdd.Size = New System.Drawing.Size(50, 18)
        Me.btnPLPAdd.TabIndex = 147
        Me.btnPLPAdd.Tag = "1"
        Me.btnPLPAdd.Text = "Add"
        '
        'txtPLPPreserver1
        '
        Me.txtPLPPreserver1.Location = New System.Drawing.Point(362, 52)
        Me.txtPLPPreserver1.Name = "txtPLPPreserver1"
        Me.txtPLPPreserver1.Size = New System.Drawing.Size(86, 20)
        Me.txtPLPPreserver1.TabIndex = 146
        Me.txtPLPPreserver1.Text = "0"
        Me.txtPLPPreserver1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPLPProtecter1
        '
        Me.txtPLPProtecter1.Location = New System.Drawing.Point(276, 52)
        Me.txtPLPProtecter1.Name = "txtPLPProtecter1"
        Me.txtPLPProtecter1.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPProtecter1.TabIndex = 145
        Me.txtPLPProtecter1.Text = "0"
        Me.txtPLPProtecter1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPLPBalance1
        '
        Me.txtPLPBalance1.Location = New System.Drawing.Point(190, 52)
        Me.txtPLPBalance1.Name = "txtPLPBalance1"
        Me.txtPLPBalance1.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPBalance1.TabIndex = 144
        Me.txtPLPBalance1.Text = "0"
        Me.txtPLPBalance1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPLPGrowth1
        '
        Me.txtPLPGrowth1.Location = New System.Drawing.Point(104, 52)
        Me.txtPLPGrowth1.Name = "txtPLPGrowth1"
        Me.txtPLPGrowth1.Size = New System.Drawing.Size(84, 20)
        Me.txtPLPGrowth1.TabIndex = 143
        Me.txtPLPGrowth1.Text = "0"
        Me.txtPLPGrowth1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbPLPWithDrawalYear1
        '
        Me.cmbPLPWithDrawalYear1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLPWithDrawalYear1.Location = New System.Drawing.Point(10, 52)
        Me.cmbPLPWithDrawalYear1.Name = "cmbPLPWithDrawalYear1"
        Me.cmbPLPWithDrawalYear1.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLPWithDrawalYear1.TabIndex = 142
        '
        'lblPLPPreserver
        '
        Me.lblPLPPreserver.Location = New System.Drawing.Point(362, 8)
        Me.lblPLPPreserver.Name = "lblPLPPreserver"
        Me.lblPLPPreserver.Size = New System.Drawing.Size(84, 40)
        Me.lblPLPPreserver.TabIndex = 141
        Me.lblPLPPreserver.Text = "Preserver"
        Me.lblPLPPreserver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLPProtecter
        '
        Me.lblPLPProtecter.Location = New System.Drawing.Point(276, 8)
        Me.lblPLPProtecter.Name = "lblPLPProtecter"
        Me.lblPLPProtecter.Size = New System.Drawing.Size(84, 40)
        Me.lblPLPProtecter.TabIndex = 140
        Me.lblPLPProtecter.Text = "Protecter"
        Me.lblPLPProtecter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLPBalance
        '
        Me.lblPLPBalance.Location = New System.Drawing.Point(190, 8)
        Me.lblPLPBalance.Name = "lblPLPBalance"
        Me.lblPLPBalance.Size = New System.Drawing.Size(84, 40)
        Me.lblPLPBalance.TabIndex = 139
        Me.lblPLPBalance.Text = "Flexi Balanced / Balancer"
        Me.lblPLPBalance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLPGrowth
        '
        Me.lblPLPGrowth.Location = New System.Drawing.Point(104, 8)
        Me.lblPLPGrowth.Name = "lblPLPGrowth"
        Me.lblPLPGrowth.Size = New System.Drawing.Size(84, 40)
        Me.lblPLPGrowth.TabIndex = 138
        Me.lblPLPGrowth.Text = "Flexi Growth / Maximiser"
        Me.lblPLPGrowth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLPWithDrawalYear
        '
        Me.lblPLPWithDrawalYear.Location = New System.Drawing.Point(10, 8)
        Me.lblPLPWithDrawalYear.Name = "lblPLPWithDrawalYear"
        Me.lblPLPWithDrawalYear.Size = New System.Drawing.Size(92, 40)
        Me.lblPLPWithDrawalYear.TabIndex = 137
        Me.lblPLPWithDrawalYear.Text = "Policy Year No"
        Me.lblPLPWithDrawalYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPLPClear
        '
        Me.btnPLPClear.Location = New System.Drawing.Point(44, 330)
        Me.btnPLPClear.Name = "btnPLPClear"
        Me.btnPLPClear.Size = New System.Drawing.Size(116, 24)
        Me.btnPLPClear.TabIndex = 195
        Me.btnPLPClear.Text = "Clear"
        '
        'btnPLPCancel
        '
        Me.btnPLPCancel.Location = New System.Drawing.Point(284, 330)
        Me.btnPLPCancel.Name = "btnPLPCancel"
        Me.btnPLPCancel.Size = New System.Drawing.Size(116, 24)
        Me.btnPLPCancel.TabIndex = 194
        Me.btnPLPCancel.Text = "Cancel"
        '
        'btnPLPSave
        '
        Me.btnPLPSave.Location = New System.Drawing.Point(164, 330)
        Me.btnPLPSave.Name = "btnPLPSave"
        Me.btnPLPSave.Size = New System.Drawing.Size(116, 24)
        Me.btnPLPSave.TabIndex = 193
        Me.btnPLPSave.Text = "Save"
        '
        'frmTopUp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(506, 366)
        Me.Controls.Add(Me.btnPLPClear)
        Me.Controls.Add(Me.btnPLPCancel)
        Me.Controls.Add(Me.btnPLPSave)
        Me.Controls.Add(Me.txtPLPPreserver10)
        Me.Controls.Add(Me.txtPLPProtecter10)
        Me.Controls.Add(Me.txtPLPBalance10)
        Me.Controls.Add(Me.txtPLPGrowth10)
        Me.Controls.Add(Me.txtPLPPreserver9)
        Me.Controls.Add(Me.txtPLPProtecter9)
        Me.Controls.Add(Me.txtPLPBalance9)
        Me.Controls.Add(Me.txtPLPGrowth9)
        Me.Controls.Add(Me.txtPLPPreserver8)
        Me.Controls.Add(Me.txtPLPProtecter8)
        Me.Controls.Add(Me.txtPLPBalance8)
        Me.Controls.Add(Me.txtPLPGrowth8)
        Me.Controls.Add(Me.txtPLPPreserver7)
        Me.Controls.Add(Me.txtPLPProtecter7)
        Me.Controls.Add(Me.txtPLPBalance7)
        Me.Controls.Add(Me.txtPLPGrowth7)
        Me.Controls.Add(Me.txtPLPPreserver6)
        Me.Controls.Add(Me.txtPLPProtecter6)
        Me.Controls.Add(Me.txtPLPBalance6)
        Me.Controls.Add(Me.txtPLPGrowth6)
        Me.Controls.Add(Me.txtPLPPreserver5)
        Me.Controls.Add(Me.txtPLPProtecter5)
        Me.Controls.Add(Me.txtPLPBalance5)
        Me.Controls.Add(Me.txtPLPGrowth5)
        Me.Controls.Add(Me.txtPLPPreserver4)
        Me.Controls.Add(Me.txtPLPProtecter4)
        Me.Controls.Add(Me.txtPLPBalance4)
        Me.Controls.Add(Me.txtPLPGrowth4)
        Me.Controls.Add(Me.txtPLPPreserver3)
        Me.Controls.Add(Me.txtPLPProtecter3)
        Me.Controls.Add(Me.txtPLPBalance3)
        Me.Controls.Add(Me.txtPLPGrowth3)
        Me.Controls.Add(Me.txtPLPPreserver2)
        Me.Controls.Add(Me.txtPLPProtecter2)
        Me.Controls.Add(Me.txtPLPBalance2)
        Me.Controls.Add(Me.txtPLPGrowth2)
        Me.Controls.Add(Me.txtPLPPreserver1)
        Me.Controls.Add(Me.txtPLPProtecter1)
        Me.Controls.Add(Me.txtPLPBalance1)
        Me.Controls.Add(Me.txtPLPGrowth1)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear10)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear9)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear8)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear7)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear6)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear5)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear4)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear3)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear2)
        Me.Controls.Add(Me.btnPLPAdd)
        Me.Controls.Add(Me.cmbPLPWithDrawalYear1)
        Me.Controls.Add(Me.lblPLPPreserver)
        Me.Controls.Add(Me.lblPLPProtecter)
        Me.Controls.Add(Me.lblPLPBalance)
        Me.Controls.Add(Me.lblPLPGrowth)
        Me.Controls.Add(Me.lblPLPWithDrawalYear)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTopUp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Top UP"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
