Partial Public Class frmWirhDrawal
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPPLGWithDrawal = New System.Windows.Forms.GroupBox
        Me.btnPLGClear = New System.Windows.Forms.Button
        Me.txtPLGPreserver13 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter13 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance13 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth13 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear13 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver12 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter12 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance12 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth12 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear12 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver11 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter11 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance11 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth11 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear11 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver10 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter10 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance10 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth10 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear10 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver9 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter9 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance9 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth9 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear9 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver8 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter8 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance8 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth8 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear8 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver7 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter7 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance7 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth7 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear7 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver6 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter6 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance6 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth6 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear6 = New System.Windows.Forms.ComboBox
        Me.txtPLGPreserver5 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter5 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance5 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth5 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear5 = New System.Windows.Forms.ComboBox
        Me.btnPLGCancel = New System.Windows.Forms.Button
        Me.btnPLGSave = New System.Windows.Forms.Button
        Me.btnPLGAdd = New System.Windows.Forms.Button
        Me.txtPLGPreserver4 = New System.Windows.Forms.TextBox
        Me.txtPLGProtecter4 = New System.Windows.Forms.TextBox
        Me.txtPLGBalance4 = New System.Windows.Forms.TextBox
        Me.txtPLGGrowth4 = New System.Windows.Forms.TextBox
        Me.cmbPLGWithDrawalYear4 = New System.Windows.Forms.ComboBox
        Me.lblPLGPreserver = New System.Windows.Forms.Label
        Me.lblPLGProtecter = New System.Windows.Forms.Label
        Me.lblPLGBalance = New System.Windows.Forms.Label
        Me.lblPLGGrowth = New System.Windows.Forms.Label
        Me.lblPLGWithDrawalYear = New System.Windows.Forms.Label
        Me.GPICBWithDrawal = New System.Windows.Forms.GroupBox
        Me.btnICBClear = New System.Windows.Forms.Button
        Me.btnICBCancel = New System.Windows.Forms.Button
        Me.btnICBSave = New System.Windows.Forms.Button
        Me.cmbICBPercentage30 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage29 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage28 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage27 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage26 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage25 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage24 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage23 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage22 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage21 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage20 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage19 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage18 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage17 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage16 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage15 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage14 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage13 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage12 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage11 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage10 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage9 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage8 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage7 = New System.Windows.Forms.ComboBox
        Me.cmbICBPercentage6 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear30 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear29 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear28 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear27 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear26 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear25 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear24 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear23 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear22 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear21 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear20 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear19 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbICBWithDrawalYear18 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear17 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear16 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear15 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear14 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear13 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear12 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear11 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear10 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear9 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear8 = New System.Windows.Forms.ComboBox
        Me.cmbICBWithDrawalYear7 = New System.Windows.Forms.ComboBox
        Me.btnICBAdd = New System.Windows.Forms.Button
        Me.cmbICBWithDrawalYear6 = New System.Windows.Forms.ComboBox
        Me.lblICBPercentage = New System.Windows.Forms.Label
        Me.lblICBWithDrawalYear = New System.Windows.Forms.Label
        Me.GPPLGWithDrawal.SuspendLayout()
        Me.GPICBWithDrawal.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPPLGWithDrawal
        '
        Me.GPPLGWithDrawal.BackColor = System.Drawing.Color.White
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGClear)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver13)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter13)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance13)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth13)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear13)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver12)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter12)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance12)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth12)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear12)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver11)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter11)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance11)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth11)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear11)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver10)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter10)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance10)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth10)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear10)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver9)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter9)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance9)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth9)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear9)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver8)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter8)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance8)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth8)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear8)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver7)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter7)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance7)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth7)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear7)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver6)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter6)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance6)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth6)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear6)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver5)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter5)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance5)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth5)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear5)
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGCancel)
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGSave)
        Me.GPPLGWithDrawal.Controls.Add(Me.btnPLGAdd)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGPreserver4)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGProtecter4)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGBalance4)
        Me.GPPLGWithDrawal.Controls.Add(Me.txtPLGGrowth4)
        Me.GPPLGWithDrawal.Controls.Add(Me.cmbPLGWithDrawalYear4)
        Me.GPPLGWithDrawal.Controls.Add(Me.lblPLGPreserver)
        Me.GPPLGWithDrawal.Controls.Add(Me.lblPLGProtecter)
        Me.GPPLGWithDrawal.Controls.Add(Me.lblPLGBalance)
        Me.GPPLGWithDrawal.Controls.Add(Me.lblPLGGrowth)
        Me.GPPLGWithDrawal.Controls.Add(Me.lblPLGWithDrawalYear)
        Me.GPPLGWithDrawal.Location = New System.Drawing.Point(0, -4)
        Me.GPPLGWithDrawal.Name = "GPPLGWithDrawal"
        Me.GPPLGWithDrawal.Size = New System.Drawing.Size(502, 428)
        Me.GPPLGWithDrawal.TabIndex = 1
        Me.GPPLGWithDrawal.TabStop = False
        '
        'btnPLGClear
        '
        Me.btnPLGClear.Location = New System.Drawing.Point(76, 396)
        Me.btnPLGClear.Name = "btnPLGClear"
        Me.btnPLGClear.Size = New System.Drawing.Size(116, 24)
        Me.btnPLGClear.TabIndex = 137
        Me.btnPLGClear.Text = "Clear"
        '
        'txtPLGPreserver13
        '
        Me.txtPLGPreserver13.Location = New System.Drawing.Point(358, 305)
        Me.txtPLGPreserver13.Name = "txtPLGPreserver13"
        Me.txtPLGPreserver13.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver13.TabIndex = 136
        Me.txtPLGPreserver13.Text = "0"
        Me.txtPLGPreserver13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver13.Visible = False
        '
        'txtPLGProtecter13
        '
        Me.txtPLGProtecter13.Location = New System.Drawing.Point(272, 305)
        Me.txtPLGProtecter13.Name = "txtPLGProtecter13"
        Me.txtPLGProtecter13.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter13.TabIndex = 135
        Me.txtPLGProtecter13.Text = "0"
        Me.txtPLGProtecter13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter13.Visible = False
        '
        'txtPLGBalance13
        '
        Me.txtPLGBalance13.Location = New System.Drawing.Point(186, 305)
        Me.txtPLGBalance13.Name = "txtPLGBalance13"
        Me.txtPLGBalance13.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance13.TabIndex = 134
        Me.txtPLGBalance13.Text = "0"
        Me.txtPLGBalance13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance13.Visible = False
        '
        'txtPLGGrowth13
        '
        Me.txtPLGGrowth13.Location = New System.Drawing.Point(100, 305)
        Me.txtPLGGrowth13.Name = "txtPLGGrowth13"
        Me.txtPLGGrowth13.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth13.TabIndex = 133
        Me.txtPLGGrowth13.Text = "0"
        Me.txtPLGGrowth13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth13.Visible = False
        '
        'cmbPLGWithDrawalYear13
        '
        Me.cmbPLGWithDrawalYear13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear13.Location = New System.Drawing.Point(6, 305)
        Me.cmbPLGWithDrawalYear13.Name = "cmbPLGWithDrawalYear13"
        Me.cmbPLGWithDrawalYear13.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear13.TabIndex = 132
        Me.cmbPLGWithDrawalYear13.Visible = False
        '
        'txtPLGPreserver12
        '
        Me.txtPLGPreserver12.Location = New System.Drawing.Point(358, 278)
        Me.txtPLGPreserver12.Name = "txtPLGPreserver12"
        Me.txtPLGPreserver12.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver12.TabIndex = 131
        Me.txtPLGPreserver12.Text = "0"
        Me.txtPLGPreserver12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver12.Visible = False
        '
        'txtPLGProtecter12
        '
        Me.txtPLGProtecter12.Location = New System.Drawing.Point(272, 278)
        Me.txtPLGProtecter12.Name = "txtPLGProtecter12"
        Me.txtPLGProtecter12.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter12.TabIndex = 130
        Me.txtPLGProtecter12.Text = "0"
        Me.txtPLGProtecter12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter12.Visible = False
        '
        'txtPLGBalance12
        '
        Me.txtPLGBalance12.Location = New System.Drawing.Point(186, 278)
        Me.txtPLGBalance12.Name = "txtPLGBalance12"
        Me.txtPLGBalance12.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance12.TabIndex = 129
        Me.txtPLGBalance12.Text = "0"
        Me.txtPLGBalance12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance12.Visible = False
        '
        'txtPLGGrowth12
        '
        Me.txtPLGGrowth12.Location = New System.Drawing.Point(100, 278)
        Me.txtPLGGrowth12.Name = "txtPLGGrowth12"
        Me.txtPLGGrowth12.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth12.TabIndex = 128
        Me.txtPLGGrowth12.Text = "0"
        Me.txtPLGGrowth12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth12.Visible = False
        '
        'cmbPLGWithDrawalYear12
        '
        Me.cmbPLGWithDrawalYear12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear12.Location = New System.Drawing.Point(6, 278)
        Me.cmbPLGWithDrawalYear12.Name = "cmbPLGWithDrawalYear12"
        Me.cmbPLGWithDrawalYear12.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear12.TabIndex = 127
        Me.cmbPLGWithDrawalYear12.Visible = False
        '
        'txtPLGPreserver11
        '
        Me.txtPLGPreserver11.Location = New System.Drawing.Point(358, 251)
        Me.txtPLGPreserver11.Name = "txtPLGPreserver11"
        Me.txtPLGPreserver11.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver11.TabIndex = 126
        Me.txtPLGPreserver11.Text = "0"
        Me.txtPLGPreserver11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver11.Visible = False
        '
        'txtPLGProtecter11
        '
        Me.txtPLGProtecter11.Location = New System.Drawing.Point(272, 251)
        Me.txtPLGProtecter11.Name = "txtPLGProtecter11"
        Me.txtPLGProtecter11.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter11.TabIndex = 125
        Me.txtPLGProtecter11.Text = "0"
        Me.txtPLGProtecter11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter11.Visible = False
        '
        'txtPLGBalance11
        '
        Me.txtPLGBalance11.Location = New System.Drawing.Point(186, 251)
        Me.txtPLGBalance11.Name = "txtPLGBalance11"
        Me.txtPLGBalance11.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance11.TabIndex = 124
        Me.txtPLGBalance11.Text = "0"
        Me.txtPLGBalance11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance11.Visible = False
        '
        'txtPLGGrowth11
        '
        Me.txtPLGGrowth11.Location = New System.Drawing.Point(100, 251)
        Me.txtPLGGrowth11.Name = "txtPLGGrowth11"
        Me.txtPLGGrowth11.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth11.TabIndex = 123
        Me.txtPLGGrowth11.Text = "0"
        Me.txtPLGGrowth11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth11.Visible = False
        '
        'cmbPLGWithDrawalYear11
        '
        Me.cmbPLGWithDrawalYear11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear11.Location = New System.Drawing.Point(6, 251)
        Me.cmbPLGWithDrawalYear11.Name = "cmbPLGWithDrawalYear11"
        Me.cmbPLGWithDrawalYear11.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear11.TabIndex = 122
        Me.cmbPLGWithDrawalYear11.Visible = False
        '
        'txtPLGPreserver10
        '
        Me.txtPLGPreserver10.Location = New System.Drawing.Point(358, 224)
        Me.txtPLGPreserver10.Name = "txtPLGPreserver10"
        Me.txtPLGPreserver10.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver10.TabIndex = 121
        Me.txtPLGPreserver10.Text = "0"
        Me.txtPLGPreserver10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver10.Visible = False
        '
        'txtPLGProtecter10
        '
        Me.txtPLGProtecter10.Location = New System.Drawing.Point(272, 224)
        Me.txtPLGProtecter10.Name = "txtPLGProtecter10"
        Me.txtPLGProtecter10.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter10.TabIndex = 120
        Me.txtPLGProtecter10.Text = "0"
        Me.txtPLGProtecter10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter10.Visible = False
        '
        'txtPLGBalance10
        '
        Me.txtPLGBalance10.Location = New System.Drawing.Point(186, 224)
        Me.txtPLGBalance10.Name = "txtPLGBalance10"
        Me.txtPLGBalance10.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance10.TabIndex = 119
        Me.txtPLGBalance10.Text = "0"
        Me.txtPLGBalance10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance10.Visible = False
        '
        'txtPLGGrowth10
        '
        Me.txtPLGGrowth10.Location = New System.Drawing.Point(100, 224)
        Me.txtPLGGrowth10.Name = "txtPLGGrowth10"
        Me.txtPLGGrowth10.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth10.TabIndex = 118
        Me.txtPLGGrowth10.Text = "0"
        Me.txtPLGGrowth10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth10.Visible = False
        '
        'cmbPLGWithDrawalYear10
        '
        Me.cmbPLGWithDrawalYear10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear10.Location = New System.Drawing.Point(6, 224)
        Me.cmbPLGWithDrawalYear10.Name = "cmbPLGWithDrawalYear10"
        Me.cmbPLGWithDrawalYear10.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear10.TabIndex = 117
        Me.cmbPLGWithDrawalYear10.Visible = False
        '
        'txtPLGPreserver9
        '
        Me.txtPLGPreserver9.Location = New System.Drawing.Point(358, 197)
        Me.txtPLGPreserver9.Name = "txtPLGPreserver9"
        Me.txtPLGPreserver9.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver9.TabIndex = 116
        Me.txtPLGPreserver9.Text = "0"
        Me.txtPLGPreserver9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver9.Visible = False
        '
        'txtPLGProtecter9
        '
        Me.txtPLGProtecter9.Location = New System.Drawing.Point(272, 197)
        Me.txtPLGProtecter9.Name = "txtPLGProtecter9"
        Me.txtPLGProtecter9.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter9.TabIndex = 115
        Me.txtPLGProtecter9.Text = "0"
        Me.txtPLGProtecter9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter9.Visible = False
        '
        'txtPLGBalance9
        '
        Me.txtPLGBalance9.Location = New System.Drawing.Point(186, 197)
        Me.txtPLGBalance9.Name = "txtPLGBalance9"
        Me.txtPLGBalance9.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance9.TabIndex = 114
        Me.txtPLGBalance9.Text = "0"
        Me.txtPLGBalance9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance9.Visible = False
        '
        'txtPLGGrowth9
        '
        Me.txtPLGGrowth9.Location = New System.Drawing.Point(100, 197)
        Me.txtPLGGrowth9.Name = "txtPLGGrowth9"
        Me.txtPLGGrowth9.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth9.TabIndex = 113
        Me.txtPLGGrowth9.Text = "0"
        Me.txtPLGGrowth9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth9.Visible = False
        '
        'cmbPLGWithDrawalYear9
        '
        Me.cmbPLGWithDrawalYear9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear9.Location = New System.Drawing.Point(6, 197)
        Me.cmbPLGWithDrawalYear9.Name = "cmbPLGWithDrawalYear9"
        Me.cmbPLGWithDrawalYear9.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear9.TabIndex = 112
        Me.cmbPLGWithDrawalYear9.Visible = False
        '
        'txtPLGPreserver8
        '
        Me.txtPLGPreserver8.Location = New System.Drawing.Point(358, 170)
        Me.txtPLGPreserver8.Name = "txtPLGPreserver8"
        Me.txtPLGPreserver8.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver8.TabIndex = 111
        Me.txtPLGPreserver8.Text = "0"
        Me.txtPLGPreserver8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver8.Visible = False
        '
        'txtPLGProtecter8
        '
        Me.txtPLGProtecter8.Location = New System.Drawing.Point(272, 170)
        Me.txtPLGProtecter8.Name = "txtPLGProtecter8"
        Me.txtPLGProtecter8.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter8.TabIndex = 110
        Me.txtPLGProtecter8.Text = "0"
        Me.txtPLGProtecter8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter8.Visible = False
        '
        'txtPLGBalance8
        '
        Me.txtPLGBalance8.Location = New System.Drawing.Point(186, 170)
        Me.txtPLGBalance8.Name = "txtPLGBalance8"
        Me.txtPLGBalance8.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance8.TabIndex = 109
        Me.txtPLGBalance8.Text = "0"
        Me.txtPLGBalance8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance8.Visible = False
        '
        'txtPLGGrowth8
        '
        Me.txtPLGGrowth8.Location = New System.Drawing.Point(100, 170)
        Me.txtPLGGrowth8.Name = "txtPLGGrowth8"
        Me.txtPLGGrowth8.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth8.TabIndex = 108
        Me.txtPLGGrowth8.Text = "0"
        Me.txtPLGGrowth8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth8.Visible = False
        '
        'cmbPLGWithDrawalYear8
        '
        Me.cmbPLGWithDrawalYear8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear8.Location = New System.Drawing.Point(6, 170)
        Me.cmbPLGWithDrawalYear8.Name = "cmbPLGWithDrawalYear8"
        Me.cmbPLGWithDrawalYear8.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear8.TabIndex = 107
        Me.cmbPLGWithDrawalYear8.Visible = False
        '
        'txtPLGPreserver7
        '
        Me.txtPLGPreserver7.Location = New System.Drawing.Point(358, 143)
        Me.txtPLGPreserver7.Name = "txtPLGPreserver7"
        Me.txtPLGPreserver7.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver7.TabIndex = 106
        Me.txtPLGPreserver7.Text = "0"
        Me.txtPLGPreserver7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver7.Visible = False
        '
        'txtPLGProtecter7
        '
        Me.txtPLGProtecter7.Location = New System.Drawing.Point(272, 143)
        Me.txtPLGProtecter7.Name = "txtPLGProtecter7"
        Me.txtPLGProtecter7.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter7.TabIndex = 105
        Me.txtPLGProtecter7.Text = "0"
        Me.txtPLGProtecter7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter7.Visible = False
        '
        'txtPLGBalance7
        '
        Me.txtPLGBalance7.Location = New System.Drawing.Point(186, 143)
        Me.txtPLGBalance7.Name = "txtPLGBalance7"
        Me.txtPLGBalance7.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance7.TabIndex = 104
        Me.txtPLGBalance7.Text = "0"
        Me.txtPLGBalance7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance7.Visible = False
        '
        'txtPLGGrowth7
        '
        Me.txtPLGGrowth7.Location = New System.Drawing.Point(100, 143)
        Me.txtPLGGrowth7.Name = "txtPLGGrowth7"
        Me.txtPLGGrowth7.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth7.TabIndex = 103
        Me.txtPLGGrowth7.Text = "0"
        Me.txtPLGGrowth7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth7.Visible = False
        '
        'cmbPLGWithDrawalYear7
        '
        Me.cmbPLGWithDrawalYear7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear7.Location = New System.Drawing.Point(6, 143)
        Me.cmbPLGWithDrawalYear7.Name = "cmbPLGWithDrawalYear7"
        Me.cmbPLGWithDrawalYear7.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear7.TabIndex = 102
        Me.cmbPLGWithDrawalYear7.Visible = False
        '
        'txtPLGPreserver6
        '
        Me.txtPLGPreserver6.Location = New System.Drawing.Point(358, 116)
        Me.txtPLGPreserver6.Name = "txtPLGPreserver6"
        Me.txtPLGPreserver6.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver6.TabIndex = 101
        Me.txtPLGPreserver6.Text = "0"
        Me.txtPLGPreserver6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver6.Visible = False
        '
        'txtPLGProtecter6
        '
        Me.txtPLGProtecter6.Location = New System.Drawing.Point(272, 116)
        Me.txtPLGProtecter6.Name = "txtPLGProtecter6"
        Me.txtPLGProtecter6.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter6.TabIndex = 100
        Me.txtPLGProtecter6.Text = "0"
        Me.txtPLGProtecter6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter6.Visible = False
        '
        'txtPLGBalance6
        '
        Me.txtPLGBalance6.Location = New System.Drawing.Point(186, 116)
        Me.txtPLGBalance6.Name = "txtPLGBalance6"
        Me.txtPLGBalance6.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance6.TabIndex = 99
        Me.txtPLGBalance6.Text = "0"
        Me.txtPLGBalance6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance6.Visible = False
        '
        'txtPLGGrowth6
        '
        Me.txtPLGGrowth6.Location = New System.Drawing.Point(100, 116)
        Me.txtPLGGrowth6.Name = "txtPLGGrowth6"
        Me.txtPLGGrowth6.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth6.TabIndex = 98
        Me.txtPLGGrowth6.Text = "0"
        Me.txtPLGGrowth6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth6.Visible = False
        '
        'cmbPLGWithDrawalYear6
        '
        Me.cmbPLGWithDrawalYear6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear6.Location = New System.Drawing.Point(6, 116)
        Me.cmbPLGWithDrawalYear6.Name = "cmbPLGWithDrawalYear6"
        Me.cmbPLGWithDrawalYear6.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear6.TabIndex = 97
        Me.cmbPLGWithDrawalYear6.Visible = False
        '
        'txtPLGPreserver5
        '
        Me.txtPLGPreserver5.Location = New System.Drawing.Point(358, 89)
        Me.txtPLGPreserver5.Name = "txtPLGPreserver5"
        Me.txtPLGPreserver5.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver5.TabIndex = 96
        Me.txtPLGPreserver5.Text = "0"
        Me.txtPLGPreserver5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGPreserver5.Visible = False
        '
        'txtPLGProtecter5
        '
        Me.txtPLGProtecter5.Location = New System.Drawing.Point(272, 89)
        Me.txtPLGProtecter5.Name = "txtPLGProtecter5"
        Me.txtPLGProtecter5.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter5.TabIndex = 95
        Me.txtPLGProtecter5.Text = "0"
        Me.txtPLGProtecter5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGProtecter5.Visible = False
        '
        'txtPLGBalance5
        '
        Me.txtPLGBalance5.Location = New System.Drawing.Point(186, 89)
        Me.txtPLGBalance5.Name = "txtPLGBalance5"
        Me.txtPLGBalance5.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance5.TabIndex = 94
        Me.txtPLGBalance5.Text = "0"
        Me.txtPLGBalance5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGBalance5.Visible = False
        '
        'txtPLGGrowth5
        '
        Me.txtPLGGrowth5.Location = New System.Drawing.Point(100, 89)
        Me.txtPLGGrowth5.Name = "txtPLGGrowth5"
        Me.txtPLGGrowth5.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth5.TabIndex = 93
        Me.txtPLGGrowth5.Text = "0"
        Me.txtPLGGrowth5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPLGGrowth5.Visible = False
        '
        'cmbPLGWithDrawalYear5
        '
        Me.cmbPLGWithDrawalYear5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear5.Location = New System.Drawing.Point(6, 89)
        Me.cmbPLGWithDrawalYear5.Name = "cmbPLGWithDrawalYear5"
        Me.cmbPLGWithDrawalYear5.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear5.TabIndex = 92
        Me.cmbPLGWithDrawalYear5.Visible = False
        '
        'btnPLGCancel
        '
        Me.btnPLGCancel.Location = New System.Drawing.Point(316, 396)
        Me.btnPLGCancel.Name = "btnPLGCancel"
        Me.btnPLGCancel.Size = New System.Drawing.Size(116, 24)
        Me.btnPLGCancel.TabIndex = 91
        Me.btnPLGCancel.Text = "Cancel"
        '
        'btnPLGSave
        '
        Me.btnPLGSave.Location = New System.Drawing.Point(196, 396)
        Me.btnPLGSave.Name = "btnPLGSave"
        Me.btnPLGSave.Size = New System.Drawing.Size(116, 24)
        Me.btnPLGSave.TabIndex = 90
        Me.btnPLGSave.Text = "Save"
        '
        'btnPLGAdd
        '
        Me.btnPLGAdd.Location = New System.Drawing.Point(448, 64)
        Me.btnPLGAdd.Name = "btnPLGAdd"
        Me.btnPLGAdd.Size = New System.Drawing.Size(50, 18)
        Me.btnPLGAdd.TabIndex = 11
        Me.btnPLGAdd.Tag = "4"
        Me.btnPLGAdd.Text = "Add"
        '
        'txtPLGPreserver4
        '
        Me.txtPLGPreserver4.Location = New System.Drawing.Point(358, 62)
        Me.txtPLGPreserver4.Name = "txtPLGPreserver4"
        Me.txtPLGPreserver4.Size = New System.Drawing.Size(86, 20)
        Me.txtPLGPreserver4.TabIndex = 10
        Me.txtPLGPreserver4.Text = "0"
        Me.txtPLGPreserver4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPLGProtecter4
        '
        Me.txtPLGProtecter4.Location = New System.Drawing.Point(272, 62)
        Me.txtPLGProtecter4.Name = "txtPLGProtecter4"
        Me.txtPLGProtecter4.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGProtecter4.TabIndex = 9
        Me.txtPLGProtecter4.Text = "0"
        Me.txtPLGProtecter4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPLGBalance4
        '
        Me.txtPLGBalance4.Location = New System.Drawing.Point(186, 62)
        Me.txtPLGBalance4.Name = "txtPLGBalance4"
        Me.txtPLGBalance4.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGBalance4.TabIndex = 8
        Me.txtPLGBalance4.Text = "0"
        Me.txtPLGBalance4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPLGGrowth4
        '
        Me.txtPLGGrowth4.Location = New System.Drawing.Point(100, 62)
        Me.txtPLGGrowth4.Name = "txtPLGGrowth4"
        Me.txtPLGGrowth4.Size = New System.Drawing.Size(84, 20)
        Me.txtPLGGrowth4.TabIndex = 7
        Me.txtPLGGrowth4.Text = "0"
        Me.txtPLGGrowth4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbPLGWithDrawalYear4
        '
        Me.cmbPLGWithDrawalYear4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPLGWithDrawalYear4.Location = New System.Drawing.Point(6, 62)
        Me.cmbPLGWithDrawalYear4.Name = "cmbPLGWithDrawalYear4"
        Me.cmbPLGWithDrawalYear4.Size = New System.Drawing.Size(92, 21)
        Me.cmbPLGWithDrawalYear4.TabIndex = 6
        '
        'lblPLGPreserver
        '
        Me.lblPLGPreserver.Location = New System.Drawing.Point(358, 18)
        Me.lblPLGPreserver.Name = "lblPLGPreserver"
        Me.lblPLGPreserver.Size = New System.Drawing.Size(84, 40)
        Me.lblPLGPreserver.TabIndex = 5
        Me.lblPLGPreserver.Text = "Preserver"
        Me.lblPLGPreserver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLGProtecter
        '
        Me.lblPLGProtecter.Location = New System.Drawing.Point(272, 18)
        Me.lblPLGProtecter.Name = "lblPLGProtecter"
        Me.lblPLGProtecter.Size = New System.Drawing.Size(84, 40)
        Me.lblPLGProtecter.TabIndex = 4
        Me.lblPLGProtecter.Text = "Protecter"
        Me.lblPLGProtecter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLGBalance
        '
        Me.lblPLGBalance.Location = New System.Drawing.Point(186, 18)
        Me.lblPLGBalance.Name = "lblPLGBalance"
        Me.lblPLGBalance.Size = New System.Drawing.Size(84, 40)
        Me.lblPLGBalance.TabIndex = 3
        Me.lblPLGBalance.Text = "Flexi Balanced / Balancer"
        Me.lblPLGBalance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLGGrowth
        '
        Me.lblPLGGrowth.Location = New System.Drawing.Point(100, 18)
        Me.lblPLGGrowth.Name = "lblPLGGrowth"
        Me.lblPLGGrowth.Size = New System.Drawing.Size(84, 40)
        Me.lblPLGGrowth.TabIndex = 2
        Me.lblPLGGrowth.Text = "Flexi Growth / Multiplier / R.I.C.H"
        Me.lblPLGGrowth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPLGWithDrawalYear
        '
        Me.lblPLGWithDrawalYear.Location = New System.Drawing.Point(6, 18)
        Me.lblPLGWithDrawalYear.Name = "lblPLGWithDrawalYear"
        Me.lblPLGWithDrawalYear.Size = New System.Drawing.Size(92, 40)
        Me.lblPLGWithDrawalYear.TabIndex = 1
        Me.lblPLGWithDrawalYear.Text = "With Drawal Year"
        Me.lblPLGWithDrawalYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GPICBWithDrawal
        '
        Me.GPICBWithDrawal.BackColor = System.Drawing.Color.White
        Me.GPICBWithDrawal.Controls.Add(Me.btnICBClear)
        Me.GPICBWithDrawal.Controls.Add(Me.btnICBCancel)
        Me.GPICBWithDrawal.Controls.Add(Me.btnICBSave)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage30)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage29)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage28)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage27)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage26)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage25)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage24)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage23)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage22)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage21)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage20)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage19)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage18)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage17)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage16)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage15)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage14)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage13)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage12)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage11)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage10)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage9)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage8)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage7)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBPercentage6)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear30)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear29)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear28)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear27)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear26)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear25)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear24)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear23)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear22)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear21)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear20)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear19)
        Me.GPICBWithDrawal.Controls.Add(Me.Label1)
        Me.GPICBWithDrawal.Controls.Add(Me.Label2)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear18)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear17)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear16)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear15)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear14)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear13)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear12)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear11)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear10)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear9)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear8)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear7)
        Me.GPICBWithDrawal.Controls.Add(Me.btnICBAdd)
        Me.GPICBWithDrawal.Controls.Add(Me.cmbICBWithDrawalYear6)
        Me.GPICBWithDrawal.Controls.Add(Me.lblICBPercentage)
        Me.GPICBWithDrawal.Controls.Add(Me.lblICBWithDrawalYear)
        Me.GPICBWithDrawal.Location = New System.Drawing.Point(1, -4)
        Me.GPICBWithDrawal.Name = "GPICBWithDrawal"
        Me.GPICBWithDrawal.Size = New System.Drawing.Size(503, 426)
        Me.GPICBWithDrawal.TabIndex = 2
        Me.GPICBWithDrawal.TabStop = False
        '
        'btnICBClear
        '
        Me.btnICBClear.Location = New System.Drawing.Point(76, 396)
        Me.btnICBClear.Name = "btnICBClear"
        Me.btnICBClear.Size = New System.Drawing.Size(116, 24)
        Me.btnICBClear.TabIndex = 90
        Me.btnICBClear.Text = "Clear"
        '
        'btnICBCancel
        '
        Me.btnICBCancel.Location = New System.Drawing.Point(316, 396)
        Me.btnICBCancel.Name = "btnICBCancel"
        Me.btnICBCancel.Size = New System.Drawing.Size(116, 24)
        Me.btnICBCancel.TabIndex = 89
        Me.btnICBCancel.Text = "Cancel"
        '
        'btnICBSave
        '
        Me.btnICBSave.Location = New System.Drawing.Point(196, 396)
        Me.btnICBSave.Name = "btnICBSave"
        Me.btnICBSave.Size = New System.Drawing.Size(116, 24)
        Me.btnICBSave.TabIndex = 88
        Me.btnICBSave.Text = "Save"
        '
        'cmbICBPercentage30
        '
        Me.cmbICBPercentage30.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage30.Location = New System.Drawing.Point(360, 338)
        Me.cmbICBPercentage30.Name = "cmbICBPercentage30"
        Me.cmbICBPercentage30.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage30.TabIndex = 87
        Me.cmbICBPercentage30.Visible = False
        '
        'cmbICBPercentage29
        '
        Me.cmbICBPercentage29.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage29.Location = New System.Drawing.Point(358, 310)
        Me.cmbICBPercentage29.Name = "cmbICBPercentage29"
        Me.cmbICBPercentage29.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage29.TabIndex = 86
        Me.cmbICBPercentage29.Visible = False
        '
        'cmbICBPercentage28
        '
        Me.cmbICBPercentage28.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage28.Location = New System.Drawing.Point(358, 284)
        Me.cmbICBPercentage28.Name = "cmbICBPercentage28"
        Me.cmbICBPercentage28.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage28.TabIndex = 85
        Me.cmbICBPercentage28.Visible = False
        '
        'cmbICBPercentage27
        '
        Me.cmbICBPercentage27.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage27.Location = New System.Drawing.Point(358, 256)
        Me.cmbICBPercentage27.Name = "cmbICBPercentage27"
        Me.cmbICBPercentage27.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage27.TabIndex = 84
        Me.cmbICBPercentage27.Visible = False
        '
        'cmbICBPercentage26
        '
        Me.cmbICBPercentage26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage26.Location = New System.Drawing.Point(358, 228)
        Me.cmbICBPercentage26.Name = "cmbICBPercentage26"
        Me.cmbICBPercentage26.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage26.TabIndex = 83
        Me.cmbICBPercentage26.Visible = False
        '
        'cmbICBPercentage25
        '
        Me.cmbICBPercentage25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage25.Location = New System.Drawing.Point(358, 202)
        Me.cmbICBPercentage25.Name = "cmbICBPercentage25"
        Me.cmbICBPercentage25.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage25.TabIndex = 82
        Me.cmbICBPercentage25.Visible = False
        '
        'cmbICBPercentage24
        '
        Me.cmbICBPercentage24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage24.Location = New System.Drawing.Point(358, 174)
        Me.cmbICBPercentage24.Name = "cmbICBPercentage24"
        Me.cmbICBPercentage24.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage24.TabIndex = 81
        Me.cmbICBPercentage24.Visible = False
        '
        'cmbICBPercentage23
        '
        Me.cmbICBPercentage23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage23.Location = New System.Drawing.Point(358, 148)
        Me.cmbICBPercentage23.Name = "cmbICBPercentage23"
        Me.cmbICBPercentage23.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage23.TabIndex = 80
        Me.cmbICBPercentage23.Visible = False
        '
        'cmbICBPercentage22
        '
        Me.cmbICBPercentage22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage22.Location = New System.Drawing.Point(358, 120)
        Me.cmbICBPercentage22.Name = "cmbICBPercentage22"
        Me.cmbICBPercentage22.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage22.TabIndex = 79
        Me.cmbICBPercentage22.Visible = False
        '
        'cmbICBPercentage21
        '
        Me.cmbICBPercentage21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage21.Location = New System.Drawing.Point(358, 96)
        Me.cmbICBPercentage21.Name = "cmbICBPercentage21"
        Me.cmbICBPercentage21.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage21.TabIndex = 78
        Me.cmbICBPercentage21.Visible = False
        '
        'cmbICBPercentage20
        '
        Me.cmbICBPercentage20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage20.Location = New System.Drawing.Point(358, 70)
        Me.cmbICBPercentage20.Name = "cmbICBPercentage20"
        Me.cmbICBPercentage20.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage20.TabIndex = 77
        Me.cmbICBPercentage20.Visible = False
        '
        'cmbICBPercentage19
        '
        Me.cmbICBPercentage19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage19.Location = New System.Drawing.Point(358, 42)
        Me.cmbICBPercentage19.Name = "cmbICBPercentage19"
        Me.cmbICBPercentage19.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage19.TabIndex = 76
        Me.cmbICBPercentage19.Visible = False
        '
        'cmbICBPercentage18
        '
        Me.cmbICBPercentage18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage18.Location = New System.Drawing.Point(110, 366)
        Me.cmbICBPercentage18.Name = "cmbICBPercentage18"
        Me.cmbICBPercentage18.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage18.TabIndex = 75
        Me.cmbICBPercentage18.Visible = False
        '
        'cmbICBPercentage17
        '
        Me.cmbICBPercentage17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage17.Location = New System.Drawing.Point(110, 338)
        Me.cmbICBPercentage17.Name = "cmbICBPercentage17"
        Me.cmbICBPercentage17.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage17.TabIndex = 74
        Me.cmbICBPercentage17.Visible = False
        '
        'cmbICBPercentage16
        '
        Me.cmbICBPercentage16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage16.Location = New System.Drawing.Point(110, 310)
        Me.cmbICBPercentage16.Name = "cmbICBPercentage16"
        Me.cmbICBPercentage16.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage16.TabIndex = 73
        Me.cmbICBPercentage16.Visible = False
        '
        'cmbICBPercentage15
        '
        Me.cmbICBPercentage15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage15.Location = New System.Drawing.Point(110, 282)
        Me.cmbICBPercentage15.Name = "cmbICBPercentage15"
        Me.cmbICBPercentage15.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage15.TabIndex = 72
        Me.cmbICBPercentage15.Visible = False
        '
        'cmbICBPercentage14
        '
        Me.cmbICBPercentage14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage14.Location = New System.Drawing.Point(110, 256)
        Me.cmbICBPercentage14.Name = "cmbICBPercentage14"
        Me.cmbICBPercentage14.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage14.TabIndex = 71
        Me.cmbICBPercentage14.Visible = False
        '
        'cmbICBPercentage13
        '
        Me.cmbICBPercentage13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage13.Location = New System.Drawing.Point(110, 228)
        Me.cmbICBPercentage13.Name = "cmbICBPercentage13"
        Me.cmbICBPercentage13.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage13.TabIndex = 70
        Me.cmbICBPercentage13.Visible = False
        '
        'cmbICBPercentage12
        '
        Me.cmbICBPercentage12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage12.Location = New System.Drawing.Point(110, 202)
        Me.cmbICBPercentage12.Name = "cmbICBPercentage12"
        Me.cmbICBPercentage12.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage12.TabIndex = 69
        Me.cmbICBPercentage12.Visible = False
        '
        'cmbICBPercentage11
        '
        Me.cmbICBPercentage11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage11.Location = New System.Drawing.Point(110, 174)
        Me.cmbICBPercentage11.Name = "cmbICBPercentage11"
        Me.cmbICBPercentage11.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage11.TabIndex = 68
        Me.cmbICBPercentage11.Visible = False
        '
        'cmbICBPercentage10
        '
        Me.cmbICBPercentage10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage10.Location = New System.Drawing.Point(110, 150)
        Me.cmbICBPercentage10.Name = "cmbICBPercentage10"
        Me.cmbICBPercentage10.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage10.TabIndex = 67
        Me.cmbICBPercentage10.Visible = False
        '
        'cmbICBPercentage9
        '
        Me.cmbICBPercentage9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage9.Location = New System.Drawing.Point(110, 124)
        Me.cmbICBPercentage9.Name = "cmbICBPercentage9"
        Me.cmbICBPercentage9.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage9.TabIndex = 66
        Me.cmbICBPercentage9.Visible = False
        '
        'cmbICBPercentage8
        '
        Me.cmbICBPercentage8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage8.Location = New System.Drawing.Point(110, 96)
        Me.cmbICBPercentage8.Name = "cmbICBPercentage8"
        Me.cmbICBPercentage8.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage8.TabIndex = 65
        Me.cmbICBPercentage8.Visible = False
        '
        'cmbICBPercentage7
        '
        Me.cmbICBPercentage7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage7.Location = New System.Drawing.Point(110, 68)
        Me.cmbICBPercentage7.Name = "cmbICBPercentage7"
        Me.cmbICBPercentage7.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage7.TabIndex = 64
        Me.cmbICBPercentage7.Visible = False
        '
        'cmbICBPercentage6
        '
        Me.cmbICBPercentage6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBPercentage6.Location = New System.Drawing.Point(110, 42)
        Me.cmbICBPercentage6.Name = "cmbICBPercentage6"
        Me.cmbICBPercentage6.Size = New System.Drawing.Size(84, 21)
        Me.cmbICBPercentage6.TabIndex = 63
        '
        'cmbICBWithDrawalYear30
        '
        Me.cmbICBWithDrawalYear30.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear30.Location = New System.Drawing.Point(262, 338)
        Me.cmbICBWithDrawalYear30.Name = "cmbICBWithDrawalYear30"
        Me.cmbICBWithDrawalYear30.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear30.TabIndex = 61
        Me.cmbICBWithDrawalYear30.Visible = False
        '
        'cmbICBWithDrawalYear29
        '
        Me.cmbICBWithDrawalYear29.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear29.Location = New System.Drawing.Point(260, 310)
        Me.cmbICBWithDrawalYear29.Name = "cmbICBWithDrawalYear29"
        Me.cmbICBWithDrawalYear29.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear29.TabIndex = 59
        Me.cmbICBWithDrawalYear29.Visible = False
        '
        'cmbICBWithDrawalYear28
        '
        Me.cmbICBWithDrawalYear28.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear28.Location = New System.Drawing.Point(260, 282)
        Me.cmbICBWithDrawalYear28.Name = "cmbICBWithDrawalYear28"
        Me.cmbICBWithDrawalYear28.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear28.TabIndex = 57
        Me.cmbICBWithDrawalYear28.Visible = False
        '
        'cmbICBWithDrawalYear27
        '
        Me.cmbICBWithDrawalYear27.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear27.Location = New System.Drawing.Point(260, 256)
        Me.cmbICBWithDrawalYear27.Name = "cmbICBWithDrawalYear27"
        Me.cmbICBWithDrawalYear27.Size = New System.Drawing.Size(90, 21)
        Me.cmbICBWithDrawalYear27.TabIndex = 55
        Me.cmbICBWithDrawalYear27.Visible = False
        '
        'cmbICBWithDrawalYear26
        '
        Me.cmbICBWithDrawalYear26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear26.Location = New System.Drawing.Point(260, 228)
        Me.cmbICBWithDrawalYear26.Name = "cmbICBWithDrawalYear26"
        Me.cmbICBWithDrawalYear26.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear26.TabIndex = 53
        Me.cmbICBWithDrawalYear26.Visible = False
        '
        'cmbICBWithDrawalYear25
        '
        Me.cmbICBWithDrawalYear25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear25.Location = New System.Drawing.Point(260, 202)
        Me.cmbICBWithDrawalYear25.Name = "cmbICBWithDrawalYear25"
        Me.cmbICBWithDrawalYear25.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear25.TabIndex = 51
        Me.cmbICBWithDrawalYear25.Visible = False
        '
        'cmbICBWithDrawalYear24
        '
        Me.cmbICBWithDrawalYear24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear24.Location = New System.Drawing.Point(260, 174)
        Me.cmbICBWithDrawalYear24.Name = "cmbICBWithDrawalYear24"
        Me.cmbICBWithDrawalYear24.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear24.TabIndex = 49
        Me.cmbICBWithDrawalYear24.Visible = False
        '
        'cmbICBWithDrawalYear23
        '
        Me.cmbICBWithDrawalYear23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear23.Location = New System.Drawing.Point(260, 150)
        Me.cmbICBWithDrawalYear23.Name = "cmbICBWithDrawalYear23"
        Me.cmbICBWithDrawalYear23.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear23.TabIndex = 47
        Me.cmbICBWithDrawalYear23.Visible = False
        '
        'cmbICBWithDrawalYear22
        '
        Me.cmbICBWithDrawalYear22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear22.Location = New System.Drawing.Point(260, 124)
        Me.cmbICBWithDrawalYear22.Name = "cmbICBWithDrawalYear22"
        Me.cmbICBWithDrawalYear22.Size = New System.Drawing.Size(90, 21)
        Me.cmbICBWithDrawalYear22.TabIndex = 45
        Me.cmbICBWithDrawalYear22.Visible = False
        '
        'cmbICBWithDrawalYear21
        '
        Me.cmbICBWithDrawalYear21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear21.Location = New System.Drawing.Point(260, 96)
        Me.cmbICBWithDrawalYear21.Name = "cmbICBWithDrawalYear21"
        Me.cmbICBWithDrawalYear21.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear21.TabIndex = 43
        Me.cmbICBWithDrawalYear21.Visible = False
        '
        'cmbICBWithDrawalYear20
        '
        Me.cmbICBWithDrawalYear20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear20.Location = New System.Drawing.Point(260, 70)
        Me.cmbICBWithDrawalYear20.Name = "cmbICBWithDrawalYear20"
        Me.cmbICBWithDrawalYear20.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear20.TabIndex = 41
        Me.cmbICBWithDrawalYear20.Visible = False
        '
        'cmbICBWithDrawalYear19
        '
        Me.cmbICBWithDrawalYear19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear19.Location = New System.Drawing.Point(260, 42)
        Me.cmbICBWithDrawalYear19.Name = "cmbICBWithDrawalYear19"
        Me.cmbICBWithDrawalYear19.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear19.TabIndex = 38
        Me.cmbICBWithDrawalYear19.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(358, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 18)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Percentage"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(262, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 18)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "With Drawal Year"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbICBWithDrawalYear18
        '
        Me.cmbICBWithDrawalYear18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear18.Location = New System.Drawing.Point(14, 366)
        Me.cmbICBWithDrawalYear18.Name = "cmbICBWithDrawalYear18"
        Me.cmbICBWithDrawalYear18.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear18.TabIndex = 34
        Me.cmbICBWithDrawalYear18.Visible = False
        '
        'cmbICBWithDrawalYear17
        '
        Me.cmbICBWithDrawalYear17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear17.Location = New System.Drawing.Point(14, 338)
        Me.cmbICBWithDrawalYear17.Name = "cmbICBWithDrawalYear17"
        Me.cmbICBWithDrawalYear17.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear17.TabIndex = 32
        Me.cmbICBWithDrawalYear17.Visible = False
        '
        'cmbICBWithDrawalYear16
        '
        Me.cmbICBWithDrawalYear16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear16.Location = New System.Drawing.Point(12, 310)
        Me.cmbICBWithDrawalYear16.Name = "cmbICBWithDrawalYear16"
        Me.cmbICBWithDrawalYear16.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear16.TabIndex = 30
        Me.cmbICBWithDrawalYear16.Visible = False
        '
        'cmbICBWithDrawalYear15
        '
        Me.cmbICBWithDrawalYear15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear15.Location = New System.Drawing.Point(12, 282)
        Me.cmbICBWithDrawalYear15.Name = "cmbICBWithDrawalYear15"
        Me.cmbICBWithDrawalYear15.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear15.TabIndex = 28
        Me.cmbICBWithDrawalYear15.Visible = False
        '
        'cmbICBWithDrawalYear14
        '
        Me.cmbICBWithDrawalYear14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear14.Location = New System.Drawing.Point(12, 256)
        Me.cmbICBWithDrawalYear14.Name = "cmbICBWithDrawalYear14"
        Me.cmbICBWithDrawalYear14.Size = New System.Drawing.Size(90, 21)
        Me.cmbICBWithDrawalYear14.TabIndex = 26
        Me.cmbICBWithDrawalYear14.Visible = False
        '
        'cmbICBWithDrawalYear13
        '
        Me.cmbICBWithDrawalYear13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear13.Location = New System.Drawing.Point(12, 228)
        Me.cmbICBWithDrawalYear13.Name = "cmbICBWithDrawalYear13"
        Me.cmbICBWithDrawalYear13.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear13.TabIndex = 24
        Me.cmbICBWithDrawalYear13.Visible = False
        '
        'cmbICBWithDrawalYear12
        '
        Me.cmbICBWithDrawalYear12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear12.Location = New System.Drawing.Point(12, 202)
        Me.cmbICBWithDrawalYear12.Name = "cmbICBWithDrawalYear12"
        Me.cmbICBWithDrawalYear12.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear12.TabIndex = 22
        Me.cmbICBWithDrawalYear12.Visible = False
        '
        'cmbICBWithDrawalYear11
        '
        Me.cmbICBWithDrawalYear11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear11.Location = New System.Drawing.Point(12, 174)
        Me.cmbICBWithDrawalYear11.Name = "cmbICBWithDrawalYear11"
        Me.cmbICBWithDrawalYear11.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear11.TabIndex = 20
        Me.cmbICBWithDrawalYear11.Visible = False
        '
        'cmbICBWithDrawalYear10
        '
        Me.cmbICBWithDrawalYear10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear10.Location = New System.Drawing.Point(12, 150)
        Me.cmbICBWithDrawalYear10.Name = "cmbICBWithDrawalYear10"
        Me.cmbICBWithDrawalYear10.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear10.TabIndex = 18
        Me.cmbICBWithDrawalYear10.Visible = False
        '
        'cmbICBWithDrawalYear9
        '
        Me.cmbICBWithDrawalYear9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear9.Location = New System.Drawing.Point(12, 122)
        Me.cmbICBWithDrawalYear9.Name = "cmbICBWithDrawalYear9"
        Me.cmbICBWithDrawalYear9.Size = New System.Drawing.Size(90, 21)
        Me.cmbICBWithDrawalYear9.TabIndex = 16
        Me.cmbICBWithDrawalYear9.Visible = False
        '
        'cmbICBWithDrawalYear8
        '
        Me.cmbICBWithDrawalYear8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear8.Location = New System.Drawing.Point(12, 96)
        Me.cmbICBWithDrawalYear8.Name = "cmbICBWithDrawalYear8"
        Me.cmbICBWithDrawalYear8.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear8.TabIndex = 14
        Me.cmbICBWithDrawalYear8.Visible = False
        '
        'cmbICBWithDrawalYear7
        '
        Me.cmbICBWithDrawalYear7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear7.Location = New System.Drawing.Point(12, 68)
        Me.cmbICBWithDrawalYear7.Name = "cmbICBWithDrawalYear7"
        Me.cmbICBWithDrawalYear7.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear7.TabIndex = 12
        Me.cmbICBWithDrawalYear7.Visible = False
        '
        'btnICBAdd
        '
        Me.btnICBAdd.Location = New System.Drawing.Point(200, 42)
        Me.btnICBAdd.Name = "btnICBAdd"
        Me.btnICBAdd.Size = New System.Drawing.Size(50, 18)
        Me.btnICBAdd.TabIndex = 11
        Me.btnICBAdd.Tag = "6"
        Me.btnICBAdd.Text = "Add"
        '
        'cmbICBWithDrawalYear6
        '
        Me.cmbICBWithDrawalYear6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbICBWithDrawalYear6.Location = New System.Drawing.Point(12, 42)
        Me.cmbICBWithDrawalYear6.Name = "cmbICBWithDrawalYear6"
        Me.cmbICBWithDrawalYear6.Size = New System.Drawing.Size(92, 21)
        Me.cmbICBWithDrawalYear6.TabIndex = 6
        '
        'lblICBPercentage
        '
        Me.lblICBPercentage.Location = New System.Drawing.Point(110, 18)
        Me.lblICBPercentage.Name = "lblICBPercentage"
        Me.lblICBPercentage.Size = New System.Drawing.Size(84, 18)
        Me.lblICBPercentage.TabIndex = 2
        Me.lblICBPercentage.Text = "Percentage"
        Me.lblICBPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblICBWithDrawalYear
        '
        Me.lblICBWithDrawalYear.Location = New System.Drawing.Point(14, 18)
        Me.lblICBWithDrawalYear.Name = "lblICBWithDrawalYear"
        Me.lblICBWithDrawalYear.Size = New System.Drawing.Size(92, 18)
        Me.lblICBWithDrawalYear.TabIndex = 1
        Me.lblICBWithDrawalYear.Text = "With Drawal Year"
        Me.lblICBWithDrawalYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmWirhDrawal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(504, 422)
        Me.Controls.Add(Me.GPPLGWithDrawal)
        Me.Controls.Add(Me.GPICBWithDrawal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmWirhDrawal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WirhDrawal"
        Me.GPPLGWithDrawal.ResumeLayout(False)
        Me.GPICBWithDrawal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
