Partial Public Class CashrichWealthSolution
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPLG = New System.Windows.Forms.GroupBox
        Me.cmbCashbenefitMode = New System.Windows.Forms.ComboBox
        Me.lblCashBenefitMode = New System.Windows.Forms.Label
        Me.txtMaximiserV = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox
        Me.txtFRDBalance = New System.Windows.Forms.TextBox
        Me.lblFRDPreserver = New System.Windows.Forms.Label
        Me.lblFRDProtecter = New System.Windows.Forms.Label
        Me.lblFRDBalanced = New System.Windows.Forms.Label
        Me.txtFRDRICH = New System.Windows.Forms.TextBox
        Me.lblFRDRICH = New System.Windows.Forms.Label
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox
        Me.lblFRDMultiplier = New System.Windows.Forms.Label
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDGrowth = New System.Windows.Forms.Label
        Me.cmbPrmSplitOption = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPremiumPaymentMode = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtTotalFirstPremium = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtModalPremium = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSumAssured = New System.Windows.Forms.TextBox
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.lblSumAssured = New System.Windows.Forms.Label
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.lblPODAnnualPremium = New System.Windows.Forms.Label
        Me.txtAnnualPremium = New System.Windows.Forms.TextBox
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.lblInfo = New System.Windows.Forms.Label
        Me.cmbLAAddressProof = New System.Windows.Forms.ComboBox
        Me.cmbLAIdentityProof = New System.Windows.Forms.ComboBox
        Me.txtLAPinCode = New System.Windows.Forms.TextBox
        Me.txtLAMICRCode = New System.Windows.Forms.TextBox
        Me.lblLAIncomeProof = New System.Windows.Forms.Label
        Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox
        Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label
        Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox
        Me.lblPayModefpd = New System.Windows.Forms.Label
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox
        Me.txtLAApplicationNo = New System.Windows.Forms.TextBox
        Me.chkLANomProposerAppointee = New System.Windows.Forms.CheckBox
        Me.chkLAHtWt = New System.Windows.Forms.CheckBox
        Me.lblLAMICRCode = New System.Windows.Forms.Label
        Me.lblLAPinCode = New System.Windows.Forms.Label
        Me.lblLAIdentityProof = New System.Windows.Forms.Label
        Me.lblLAAddressProof = New System.Windows.Forms.Label
        Me.lblLAApplicationNo = New System.Windows.Forms.Label
        Me.lblLAMain = New System.Windows.Forms.Label
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.cmbSaMult = New System.Windows.Forms.ComboBox
        Me.GPLG.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPLG
        '
        Me.GPLG.BackColor = System.Drawing.Color.White
        Me.GPLG.Controls.Add(Me.cmbSaMult)
        Me.GPLG.Controls.Add(Me.cmbCashbenefitMode)
        Me.GPLG.Controls.Add(Me.lblCashBenefitMode)
        Me.GPLG.Controls.Add(Me.txtMaximiserV)
        Me.GPLG.Controls.Add(Me.Label14)
        Me.GPLG.Controls.Add(Me.txtFRDPreserver)
        Me.GPLG.Controls.Add(Me.txtFRDProtecter)
        Me.GPLG.Controls.Add(Me.txtFRDBalance)
        Me.GPLG.Controls.Add(Me.lblFRDPreserver)
        Me.GPLG.Controls.Add(Me.lblFRDProtecter)
        Me.GPLG.Controls.Add(Me.lblFRDBalanced)
        Me.GPLG.Controls.Add(Me.txtFRDRICH)
        Me.GPLG.Controls.Add(Me.lblFRDRICH)
        Me.GPLG.Controls.Add(Me.txtFRDMultiplier)
        Me.GPLG.Controls.Add(Me.lblFRDMultiplier)
        Me.GPLG.Controls.Add(Me.txtFRDGrowth)
        Me.GPLG.Controls.Add(Me.lblFRDGrowth)
        Me.GPLG.Controls.Add(Me.cmbPrmSplitOption)
        Me.GPLG.Controls.Add(Me.Label9)
        Me.GPLG.Controls.Add(Me.Label1)
        Me.GPLG.Controls.Add(Me.Label11)
        Me.GPLG.Controls.Add(Me.Label2)
        Me.GPLG.Controls.Add(Me.lblPremiumPaymentMode)
        Me.GPLG.Controls.Add(Me.TextBox1)
        Me.GPLG.Controls.Add(Me.txtTotalFirstPremium)
        Me.GPLG.Controls.Add(Me.Label8)
        Me.GPLG.Controls.Add(Me.txtModalPremium)
        Me.GPLG.Controls.Add(Me.Label10)
        Me.GPLG.Controls.Add(Me.Label4)
        Me.GPLG.Controls.Add(Me.txtSumAssured)
        Me.GPLG.Controls.Add(Me.ChkNRI)
        Me.GPLG.Controls.Add(Me.lblSumAssured)
        Me.GPLG.Controls.Add(Me.ChkPan)
        Me.GPLG.Controls.Add(Me.chkFrm60)
        Me.GPLG.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPLG.Controls.Add(Me.txtAnnualPremium)
        Me.GPLG.Controls.Add(Me.btnGenerateEBI)
        Me.GPLG.Controls.Add(Me.lblInfo)
        Me.GPLG.Controls.Add(Me.cmbLAAddressProof)
        Me.GPLG.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPLG.Controls.Add(Me.txtLAPinCode)
        Me.GPLG.Controls.Add(Me.txtLAMICRCode)
        Me.GPLG.Controls.Add(Me.lblLAIncomeProof)
        Me.GPLG.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPLG.Controls.Add(Me.btnDelete)
        Me.GPLG.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPLG.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPLG.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPLG.Controls.Add(Me.lblPayModefpd)
        Me.GPLG.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPLG.Controls.Add(Me.txtLAApplicationNo)
        Me.GPLG.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPLG.Controls.Add(Me.chkLAHtWt)
        Me.GPLG.Controls.Add(Me.lblLAMICRCode)
        Me.GPLG.Controls.Add(Me.lblLAPinCode)
        Me.GPLG.Controls.Add(Me.lblLAIdentityProof)
        Me.GPLG.Controls.Add(Me.lblLAAddressProof)
        Me.GPLG.Controls.Add(Me.lblLAApplicationNo)
        Me.GPLG.Controls.Add(Me.lblLAMain)
        Me.GPLG.Location = New System.Drawing.Point(0, -8)
        Me.GPLG.Name = "GPLG"
        Me.GPLG.Size = New System.Drawing.Size(764, 476)
        Me.GPLG.TabIndex = 0
        Me.GPLG.TabStop = False
        '
        'cmbCashbenefitMode
        '
        Me.cmbCashbenefitMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCashbenefitMode.Items.AddRange(New Object() {"Annuual", "Monthly"})
        Me.cmbCashbenefitMode.Location = New System.Drawing.Point(184, 152)
        Me.cmbCashbenefitMode.Name = "cmbCashbenefitMode"
        Me.cmbCashbenefitMode.Size = New System.Drawing.Size(144, 21)
        Me.cmbCashbenefitMode.TabIndex = 245
        '
        'lblCashBenefitMode
        '
        Me.lblCashBenefitMode.BackColor = System.Drawing.Color.White
        Me.lblCashBenefitMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCashBenefitMode.Location = New System.Drawing.Point(8, 152)
        Me.lblCashBenefitMode.Name = "lblCashBenefitMode"
        Me.lblCashBenefitMode.Size = New System.Drawing.Size(140, 24)
        Me.lblCashBenefitMode.TabIndex = 244
        Me.lblCashBenefitMode.Text = "Cash Benefit Mode"
        '
        'txtMaximiserV
        '
        Me.txtMaximiserV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaximiserV.Location = New System.Drawing.Point(616, 264)
        Me.txtMaximiserV.MaxLength = 3
        Me.txtMaximiserV.Name = "txtMaximiserV"
        Me.txtMaximiserV.Size = New System.Drawing.Size(61, 20)
        Me.txtMaximiserV.TabIndex = 243
        Me.txtMaximiserV.Text = "0"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(440, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(152, 16)
        Me.Label14.TabIndex = 242
        Me.Label14.Text = "g) Maximiser V"
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(616, 240)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver.TabIndex = 240
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(616, 216)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDProtecter.TabIndex = 239
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(168, 280)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDBalance.TabIndex = 236
        Me.txtFRDBalance.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(440, 240)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDPreserver.TabIndex = 241
        Me.lblFRDPreserver.Text = "f) Money Market Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(440, 216)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDProtecter.TabIndex = 238
        Me.lblFRDProtecter.Text = "e) Income Fund"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(8, 280)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDBalanced.TabIndex = 237
        Me.lblFRDBalanced.Text = "d) Multi Cap Balanced Fund"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(168, 256)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRICH.TabIndex = 235
        Me.txtFRDRICH.Text = "0"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(8, 256)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDRICH.TabIndex = 234
        Me.lblFRDRICH.Text = "c) Opportunities Fund"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(168, 232)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMultiplier.TabIndex = 232
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(8, 232)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDMultiplier.TabIndex = 233
        Me.lblFRDMultiplier.Text = "b) Bluechip Fund"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(168, 208)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDGrowth.TabIndex = 230
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(8, 208)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDGrowth.TabIndex = 231
        Me.lblFRDGrowth.Text = "a) Multi Cap Growth Fund"
        '
        'cmbPrmSplitOption
        '
        Me.cmbPrmSplitOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrmSplitOption.Items.AddRange(New Object() {"Enhanced Cash", "Enhanced Wealth"})
        Me.cmbPrmSplitOption.Location = New System.Drawing.Point(616, 72)
        Me.cmbPrmSplitOption.Name = "cmbPrmSplitOption"
        Me.cmbPrmSplitOption.Size = New System.Drawing.Size(120, 21)
        Me.cmbPrmSplitOption.TabIndex = 229
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(440, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 24)
        Me.Label9.TabIndex = 228
        Me.Label9.Text = "Premium Split Option"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(440, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 16)
        Me.Label1.TabIndex = 226
        Me.Label1.Text = "Sum Assured Multiple"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(272, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(232, 18)
        Me.Label11.TabIndex = 223
        Me.Label11.Text = "Benefit Illustration"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 210
        Me.Label2.Text = "Fund Details"
        '
        'lblPremiumPaymentMode
        '
        Me.lblPremiumPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPremiumPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPremiumPaymentMode.Location = New System.Drawing.Point(8, 80)
        Me.lblPremiumPaymentMode.Name = "lblPremiumPaymentMode"
        Me.lblPremiumPaymentMode.Size = New System.Drawing.Size(140, 24)
        Me.lblPremiumPaymentMode.TabIndex = 209
        Me.lblPremiumPaymentMode.Text = "Premium Payment Mode"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(184, 80)
        Me.TextBox1.MaxLength = 8
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(144, 20)
        Me.TextBox1.TabIndex = 208
        Me.TextBox1.Text = "Annual"
        '
        'txtTotalFirstPremium
        '
        Me.txtTotalFirstPremium.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtTotalFirstPremium.Enabled = False
        Me.txtTotalFirstPremium.Location = New System.Drawing.Point(184, 128)
        Me.txtTotalFirstPremium.MaxLength = 8
        Me.txtTotalFirstPremium.Name = "txtTotalFirstPremium"
        Me.txtTotalFirstPremium.ReadOnly = True
        Me.txtTotalFirstPremium.Size = New System.Drawing.Size(144, 20)
        Me.txtTotalFirstPremium.TabIndex = 205
        Me.txtTotalFirstPremium.TabStop = False
        Me.txtTotalFirstPremium.Text = ""
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(8, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 20)
        Me.Label8.TabIndex = 204
        Me.Label8.Text = "Total First Premium (Rs.)"
        '
        'txtModalPremium
        '
        Me.txtModalPremium.Location = New System.Drawing.Point(184, 104)
        Me.txtModalPremium.MaxLength = 8
        Me.txtModalPremium.Name = "txtModalPremium"
        Me.txtModalPremium.Size = New System.Drawing.Size(144, 20)
        Me.txtModalPremium.TabIndex = 197
        Me.txtModalPremium.Text = ""
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(8, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(136, 20)
        Me.Label10.TabIndex = 196
        Me.Label10.Text = "Modal Premium (Rs.)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(752, 16)
        Me.Label4.TabIndex = 187
        Me.Label4.Text = "Please Enter Product Details"
        '
        'txtSumAssured
        '
        Me.txtSumAssured.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtSumAssured.Enabled = False
        Me.txtSumAssured.Location = New System.Drawing.Point(616, 120)
        Me.txtSumAssured.Name = "txtSumAssured"
        Me.txtSumAssured.Size = New System.Drawing.Size(120, 20)
        Me.txtSumAssured.TabIndex = 183
        Me.txtSumAssured.Text = ""
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(594, 436)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(162, 15)
        Me.ChkNRI.TabIndex = 176
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'lblSumAssured
        '
        Me.lblSumAssured.Location = New System.Drawing.Point(440, 128)
        Me.lblSumAssured.Name = "lblSumAssured"
        Me.lblSumAssured.Size = New System.Drawing.Size(154, 16)
        Me.lblSumAssured.TabIndex = 170
        Me.lblSumAssured.Text = "Sum Assured"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(404, 438)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(72, 15)
        Me.ChkPan.TabIndex = 166
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(494, 438)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 167
        Me.chkFrm60.Text = "FORM60/61"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(440, 104)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(140, 24)
        Me.lblPODAnnualPremium.TabIndex = 157
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'txtAnnualPremium
        '
        Me.txtAnnualPremium.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtAnnualPremium.Enabled = False
        Me.txtAnnualPremium.Location = New System.Drawing.Point(616, 96)
        Me.txtAnnualPremium.MaxLength = 8
        Me.txtAnnualPremium.Name = "txtAnnualPremium"
        Me.txtAnnualPremium.Size = New System.Drawing.Size(120, 20)
        Me.txtAnnualPremium.TabIndex = 121
        Me.txtAnnualPremium.Text = ""
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(296, 296)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 24
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(232, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(400, 48)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Life Cash Rich wealth Solution"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(286, 354)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 61
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 354)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(220, 21)
        Me.cmbLAIdentityProof.TabIndex = 63
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 382)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 69
        PinCode = ""
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(404, 382)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 67
        MicrCode = ""
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(4, 378)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 64
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(76, 376)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 65
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(4, 406)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(68, 22)
        Me.btnDelete.TabIndex = 77
        Me.btnDelete.Text = "Delete"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(594, 378)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 74
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 400)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 70
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(218, 406)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 71
        TotalFPD = ""
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(320, 408)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 72
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(492, 404)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 73
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(114, 356)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 59
        AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(594, 414)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 76
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(594, 396)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 75
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(238, 382)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 66
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 380)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 68
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(460, 354)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 62
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 354)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 60
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(4, 354)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 58
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.ForeColor = System.Drawing.Color.Black
        Me.lblLAMain.Location = New System.Drawing.Point(0, 328)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(864, 200)
        Me.lblLAMain.TabIndex = 57
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'cmbSaMult
        '
        Me.cmbSaMult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSaMult.Items.AddRange(New Object() {"7", "10"})
        Me.cmbSaMult.Location = New System.Drawing.Point(616, 144)
        Me.cmbSaMult.Name = "cmbSaMult"
        Me.cmbSaMult.Size = New System.Drawing.Size(121, 21)
        Me.cmbSaMult.TabIndex = 246
        '
        'CashrichWealthSolution
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPLG)
        Me.Name = "CashrichWealthSolution"
        Me.Size = New System.Drawing.Size(936, 496)
        Me.GPLG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
