Imports LAProducts.UI
Partial Public Class EliteWealthII
    Inherits Product

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPILN = New System.Windows.Forms.GroupBox
        Me.chkIncomeRider = New System.Windows.Forms.CheckBox
        Me.chkAccidentrider = New System.Windows.Forms.CheckBox
        Me.txtIncomeriderTerm = New System.Windows.Forms.TextBox
        Me.txtIncomeSArider = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTerm3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA3 = New System.Windows.Forms.TextBox
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox
        Me.lblFRDPreserver = New System.Windows.Forms.Label
        Me.txtPPo = New System.Windows.Forms.TextBox
        Me.cmbRider = New System.Windows.Forms.ComboBox
        Me.lblRider = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbTerm = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtFRDRiderNSAGE = New System.Windows.Forms.TextBox
        Me.txtFRDRiderST = New System.Windows.Forms.TextBox
        Me.txtFRDRiderEC = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTotalPremium = New System.Windows.Forms.TextBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.btntopup = New System.Windows.Forms.Button
        Me.txtFRDRICH = New System.Windows.Forms.TextBox
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox
        Me.lblFRDRICH = New System.Windows.Forms.Label
        Me.lblFRDMultiplier = New System.Windows.Forms.Label
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox
        Me.txtFRDBalance = New System.Windows.Forms.TextBox
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDProtecter = New System.Windows.Forms.Label
        Me.lblFRDBalanced = New System.Windows.Forms.Label
        Me.lblFRDGrowth = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbPortfolio = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbPPo = New System.Windows.Forms.ComboBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPODTerm = New System.Windows.Forms.TextBox
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox
        Me.lblPayModefpd = New System.Windows.Forms.Label
        Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox
        Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label
        Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox
        Me.lblLAIncomeProof = New System.Windows.Forms.Label
        Me.txtLAMICRCode = New System.Windows.Forms.TextBox
        Me.txtLAPinCode = New System.Windows.Forms.TextBox
        Me.cmbLAIdentityProof = New System.Windows.Forms.ComboBox
        Me.cmbLAAddressProof = New System.Windows.Forms.ComboBox
        Me.txtLAApplicationNo = New System.Windows.Forms.TextBox
        Me.chkLANomProposerAppointee = New System.Windows.Forms.CheckBox
        Me.chkLAHtWt = New System.Windows.Forms.CheckBox
        Me.lblLAMICRCode = New System.Windows.Forms.Label
        Me.lblLAPinCode = New System.Windows.Forms.Label
        Me.lblLAIdentityProof = New System.Windows.Forms.Label
        Me.lblLAAddressProof = New System.Windows.Forms.Label
        Me.lblLAApplicationNo = New System.Windows.Forms.Label
        Me.lblLAMain = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.txtPODTotalFirstpremium = New System.Windows.Forms.TextBox
        Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.lblPODInfo = New System.Windows.Forms.Label
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.lblPODAnnualPremium = New System.Windows.Forms.Label
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODModalPremium = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPODPPT = New System.Windows.Forms.TextBox
        Me.lblFndAll = New System.Windows.Forms.Label
        Me.cmbPODSAPerc = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblMaxiV = New System.Windows.Forms.Label
        Me.txtMaximiserV = New System.Windows.Forms.TextBox
        Me.GPILN.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPILN
        '
        Me.GPILN.BackColor = System.Drawing.Color.White
        Me.GPILN.Controls.Add(Me.chkIncomeRider)
        Me.GPILN.Controls.Add(Me.chkAccidentrider)
        Me.GPILN.Controls.Add(Me.txtIncomeriderTerm)
        Me.GPILN.Controls.Add(Me.txtIncomeSArider)
        Me.GPILN.Controls.Add(Me.txtFRDRiderTerm3)
        Me.GPILN.Controls.Add(Me.txtFRDRiderSA3)
        Me.GPILN.Controls.Add(Me.txtFRDPreserver)
        Me.GPILN.Controls.Add(Me.lblFRDPreserver)
        Me.GPILN.Controls.Add(Me.txtPPo)
        Me.GPILN.Controls.Add(Me.cmbRider)
        Me.GPILN.Controls.Add(Me.lblRider)
        Me.GPILN.Controls.Add(Me.ChkNRI)
        Me.GPILN.Controls.Add(Me.ChkPan)
        Me.GPILN.Controls.Add(Me.chkFrm60)
        Me.GPILN.Controls.Add(Me.cmbTerm)
        Me.GPILN.Controls.Add(Me.Label10)
        Me.GPILN.Controls.Add(Me.Label11)
        Me.GPILN.Controls.Add(Me.Label12)
        Me.GPILN.Controls.Add(Me.Label13)
        Me.GPILN.Controls.Add(Me.txtFRDRiderNSAGE)
        Me.GPILN.Controls.Add(Me.txtFRDRiderST)
        Me.GPILN.Controls.Add(Me.txtFRDRiderEC)
        Me.GPILN.Controls.Add(Me.txtFRDRiderTotalPremium)
        Me.GPILN.Controls.Add(Me.lblFRDinfo3)
        Me.GPILN.Controls.Add(Me.lblFRDinfo2)
        Me.GPILN.Controls.Add(Me.btntopup)
        Me.GPILN.Controls.Add(Me.txtFRDRICH)
        Me.GPILN.Controls.Add(Me.txtFRDMultiplier)
        Me.GPILN.Controls.Add(Me.lblFRDRICH)
        Me.GPILN.Controls.Add(Me.lblFRDMultiplier)
        Me.GPILN.Controls.Add(Me.txtFRDProtecter)
        Me.GPILN.Controls.Add(Me.txtFRDBalance)
        Me.GPILN.Controls.Add(Me.txtFRDGrowth)
        Me.GPILN.Controls.Add(Me.lblFRDProtecter)
        Me.GPILN.Controls.Add(Me.lblFRDBalanced)
        Me.GPILN.Controls.Add(Me.lblFRDGrowth)
        Me.GPILN.Controls.Add(Me.Label8)
        Me.GPILN.Controls.Add(Me.cmbPortfolio)
        Me.GPILN.Controls.Add(Me.Label7)
        Me.GPILN.Controls.Add(Me.Label6)
        Me.GPILN.Controls.Add(Me.CmbPPo)
        Me.GPILN.Controls.Add(Me.cmbSalesChannel)
        Me.GPILN.Controls.Add(Me.Label5)
        Me.GPILN.Controls.Add(Me.txtPODTerm)
        Me.GPILN.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPILN.Controls.Add(Me.lblPayModefpd)
        Me.GPILN.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPILN.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPILN.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPILN.Controls.Add(Me.btnDelete)
        Me.GPILN.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPILN.Controls.Add(Me.lblLAIncomeProof)
        Me.GPILN.Controls.Add(Me.txtLAMICRCode)
        Me.GPILN.Controls.Add(Me.txtLAPinCode)
        Me.GPILN.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPILN.Controls.Add(Me.cmbLAAddressProof)
        Me.GPILN.Controls.Add(Me.txtLAApplicationNo)
        Me.GPILN.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPILN.Controls.Add(Me.chkLAHtWt)
        Me.GPILN.Controls.Add(Me.lblLAMICRCode)
        Me.GPILN.Controls.Add(Me.lblLAPinCode)
        Me.GPILN.Controls.Add(Me.lblLAIdentityProof)
        Me.GPILN.Controls.Add(Me.lblLAAddressProof)
        Me.GPILN.Controls.Add(Me.lblLAApplicationNo)
        Me.GPILN.Controls.Add(Me.lblLAMain)
        Me.GPILN.Controls.Add(Me.btnGenerateEBI)
        Me.GPILN.Controls.Add(Me.btnGenerateQPE)
        Me.GPILN.Controls.Add(Me.txtPODTotalFirstpremium)
        Me.GPILN.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPILN.Controls.Add(Me.lblPODECSCity)
        Me.GPILN.Controls.Add(Me.cmbPODECSCity)
        Me.GPILN.Controls.Add(Me.txtPODSumAssured)
        Me.GPILN.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPILN.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPILN.Controls.Add(Me.txtPODModalPremium)
        Me.GPILN.Controls.Add(Me.lblPODInfo)
        Me.GPILN.Controls.Add(Me.lblPODSumAssured)
        Me.GPILN.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPILN.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPILN.Controls.Add(Me.lblPODModalPremium)
        Me.GPILN.Controls.Add(Me.lblPODPaymentMode)
        Me.GPILN.Controls.Add(Me.lblPODInfoMain)
        Me.GPILN.Controls.Add(Me.lblInfo)
        Me.GPILN.Controls.Add(Me.Label1)
        Me.GPILN.Controls.Add(Me.Label2)
        Me.GPILN.Controls.Add(Me.Label3)
        Me.GPILN.Controls.Add(Me.CheckBox1)
        Me.GPILN.Controls.Add(Me.Label4)
        Me.GPILN.Controls.Add(Me.txtPODPPT)
        Me.GPILN.Controls.Add(Me.lblFndAll)
        Me.GPILN.Controls.Add(Me.cmbPODSAPerc)
        Me.GPILN.Controls.Add(Me.Label17)
        Me.GPILN.Controls.Add(Me.lblMaxiV)
        Me.GPILN.Controls.Add(Me.txtMaximiserV)
        Me.GPILN.Location = New System.Drawing.Point(6, 11)
        Me.GPILN.Name = "GPILN"
        Me.GPILN.Size = New System.Drawing.Size(764, 701)
        Me.GPILN.TabIndex = 3
        Me.GPILN.TabStop = False
        '
        'chkIncomeRider
        '
        Me.chkIncomeRider.Location = New System.Drawing.Point(256, 352)
        Me.chkIncomeRider.Name = "chkIncomeRider"
        Me.chkIncomeRider.Size = New System.Drawing.Size(176, 24)
        Me.chkIncomeRider.TabIndex = 209
        Me.chkIncomeRider.Text = "Income Benefit rider"
        Me.chkIncomeRider.Visible = False
        '
        'chkAccidentrider
        '
        Me.chkAccidentrider.Location = New System.Drawing.Point(256, 320)
        Me.chkAccidentrider.Name = "chkAccidentrider"
        Me.chkAccidentrider.Size = New System.Drawing.Size(200, 24)
        Me.chkAccidentrider.TabIndex = 208
        Me.chkAccidentrider.Text = "Accident and Disable Benefit rider"
        Me.chkAccidentrider.Visible = False
        '
        'txtIncomeriderTerm
        '
        Me.txtIncomeriderTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomeriderTerm.Location = New System.Drawing.Point(560, 352)
        Me.txtIncomeriderTerm.MaxLength = 2
        Me.txtIncomeriderTerm.Name = "txtIncomeriderTerm"
        Me.txtIncomeriderTerm.ReadOnly = True
        Me.txtIncomeriderTerm.Size = New System.Drawing.Size(80, 20)
        Me.txtIncomeriderTerm.TabIndex = 207
        Me.txtIncomeriderTerm.TabStop = False
        Me.txtIncomeriderTerm.Visible = False
        '
        'txtIncomeSArider
        '
        Me.txtIncomeSArider.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomeSArider.Location = New System.Drawing.Point(464, 352)
        Me.txtIncomeSArider.MaxLength = 8
        Me.txtIncomeSArider.Name = "txtIncomeSArider"
        Me.txtIncomeSArider.ReadOnly = True
        Me.txtIncomeSArider.Size = New System.Drawing.Size(80, 20)
        Me.txtIncomeSArider.TabIndex = 206
        Me.txtIncomeSArider.TabStop = False
        Me.txtIncomeSArider.Visible = False
        '
        'txtFRDRiderTerm3
        '
        Me.txtFRDRiderTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm3.Location = New System.Drawing.Point(560, 320)
        Me.txtFRDRiderTerm3.MaxLength = 2
        Me.txtFRDRiderTerm3.Name = "txtFRDRiderTerm3"
        Me.txtFRDRiderTerm3.ReadOnly = True
        Me.txtFRDRiderTerm3.Size = New System.Drawing.Size(80, 20)
        Me.txtFRDRiderTerm3.TabIndex = 205
        Me.txtFRDRiderTerm3.TabStop = False
        Me.txtFRDRiderTerm3.Visible = False
        '
        'txtFRDRiderSA3
        '
        Me.txtFRDRiderSA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA3.Location = New System.Drawing.Point(464, 320)
        Me.txtFRDRiderSA3.MaxLength = 8
        Me.txtFRDRiderSA3.Name = "txtFRDRiderSA3"
        Me.txtFRDRiderSA3.ReadOnly = True
        Me.txtFRDRiderSA3.Size = New System.Drawing.Size(80, 20)
        Me.txtFRDRiderSA3.TabIndex = 204
        Me.txtFRDRiderSA3.TabStop = False
        Me.txtFRDRiderSA3.Visible = False
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(168, 424)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver.TabIndex = 188
        Me.txtFRDPreserver.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(16, 424)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(152, 16)
        Me.lblFRDPreserver.TabIndex = 187
        Me.lblFRDPreserver.Text = "f) Money Market Fund"
        '
        'txtPPo
        '
        Me.txtPPo.Location = New System.Drawing.Point(112, 56)
        Me.txtPPo.Name = "txtPPo"
        Me.txtPPo.ReadOnly = True
        Me.txtPPo.Size = New System.Drawing.Size(120, 20)
        Me.txtPPo.TabIndex = 186
        Me.txtPPo.TabStop = False
        Me.txtPPo.Text = "Single "
        '
        'cmbRider
        '
        Me.cmbRider.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRider.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRider.ItemHeight = 13
        Me.cmbRider.Items.AddRange(New Object() {"YES", "NO"})
        Me.cmbRider.Location = New System.Drawing.Point(384, 280)
        Me.cmbRider.Name = "cmbRider"
        Me.cmbRider.Size = New System.Drawing.Size(64, 21)
        Me.cmbRider.TabIndex = 184
        '
        'lblRider
        '
        Me.lblRider.BackColor = System.Drawing.Color.White
        Me.lblRider.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRider.Location = New System.Drawing.Point(272, 280)
        Me.lblRider.Name = "lblRider"
        Me.lblRider.Size = New System.Drawing.Size(40, 20)
        Me.lblRider.TabIndex = 183
        Me.lblRider.Text = "Rider"
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(600, 680)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(168, 15)
        Me.ChkNRI.TabIndex = 182
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        Me.ChkNRI.UseVisualStyleBackColor = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(432, 680)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(64, 15)
        Me.ChkPan.TabIndex = 39
        Me.ChkPan.Text = "PAN"
        Me.ChkPan.UseVisualStyleBackColor = False
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(504, 680)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 40
        Me.chkFrm60.Text = "FORM60/61"
        Me.chkFrm60.UseVisualStyleBackColor = False
        '
        'cmbTerm
        '
        Me.cmbTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTerm.ItemHeight = 13
        Me.cmbTerm.Location = New System.Drawing.Point(400, 104)
        Me.cmbTerm.Name = "cmbTerm"
        Me.cmbTerm.Size = New System.Drawing.Size(96, 21)
        Me.cmbTerm.TabIndex = 181
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Enabled = False
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(512, 444)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label10.Size = New System.Drawing.Size(104, 16)
        Me.Label10.TabIndex = 167
        Me.Label10.Text = "Total rider premium"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Enabled = False
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(528, 404)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 166
        Me.Label11.Text = "Service Tax"
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(528, 428)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 165
        Me.Label12.Text = "Edu  cess"
        Me.Label12.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Enabled = False
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(488, 380)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label13.Size = New System.Drawing.Size(128, 16)
        Me.Label13.TabIndex = 164
        Me.Label13.Text = "Non Std age proof extra"
        Me.Label13.Visible = False
        '
        'txtFRDRiderNSAGE
        '
        Me.txtFRDRiderNSAGE.Enabled = False
        Me.txtFRDRiderNSAGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderNSAGE.Location = New System.Drawing.Point(648, 380)
        Me.txtFRDRiderNSAGE.MaxLength = 2
        Me.txtFRDRiderNSAGE.Name = "txtFRDRiderNSAGE"
        Me.txtFRDRiderNSAGE.ReadOnly = True
        Me.txtFRDRiderNSAGE.Size = New System.Drawing.Size(96, 20)
        Me.txtFRDRiderNSAGE.TabIndex = 163
        Me.txtFRDRiderNSAGE.TabStop = False
        Me.txtFRDRiderNSAGE.Visible = False
        '
        'txtFRDRiderST
        '
        Me.txtFRDRiderST.Enabled = False
        Me.txtFRDRiderST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderST.Location = New System.Drawing.Point(648, 404)
        Me.txtFRDRiderST.MaxLength = 2
        Me.txtFRDRiderST.Name = "txtFRDRiderST"
        Me.txtFRDRiderST.ReadOnly = True
        Me.txtFRDRiderST.Size = New System.Drawing.Size(96, 20)
        Me.txtFRDRiderST.TabIndex = 162
        Me.txtFRDRiderST.TabStop = False
        Me.txtFRDRiderST.Visible = False
        '
        'txtFRDRiderEC
        '
        Me.txtFRDRiderEC.Enabled = False
        Me.txtFRDRiderEC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderEC.Location = New System.Drawing.Point(648, 420)
        Me.txtFRDRiderEC.MaxLength = 2
        Me.txtFRDRiderEC.Name = "txtFRDRiderEC"
        Me.txtFRDRiderEC.ReadOnly = True
        Me.txtFRDRiderEC.Size = New System.Drawing.Size(96, 20)
        Me.txtFRDRiderEC.TabIndex = 161
        Me.txtFRDRiderEC.TabStop = False
        Me.txtFRDRiderEC.Visible = False
        '
        'txtFRDRiderTotalPremium
        '
        Me.txtFRDRiderTotalPremium.Enabled = False
        Me.txtFRDRiderTotalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTotalPremium.Location = New System.Drawing.Point(648, 444)
        Me.txtFRDRiderTotalPremium.MaxLength = 2
        Me.txtFRDRiderTotalPremium.Name = "txtFRDRiderTotalPremium"
        Me.txtFRDRiderTotalPremium.ReadOnly = True
        Me.txtFRDRiderTotalPremium.Size = New System.Drawing.Size(96, 20)
        Me.txtFRDRiderTotalPremium.TabIndex = 160
        Me.txtFRDRiderTotalPremium.TabStop = False
        Me.txtFRDRiderTotalPremium.Text = "0"
        Me.txtFRDRiderTotalPremium.Visible = False
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(568, 304)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(72, 17)
        Me.lblFRDinfo3.TabIndex = 159
        Me.lblFRDinfo3.Text = "Rider Term"
        Me.lblFRDinfo3.Visible = False
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(472, 304)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(80, 17)
        Me.lblFRDinfo2.TabIndex = 157
        Me.lblFRDinfo2.Text = "Rider SA"
        Me.lblFRDinfo2.Visible = False
        '
        'btntopup
        '
        Me.btntopup.BackColor = System.Drawing.Color.Gray
        Me.btntopup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntopup.Location = New System.Drawing.Point(152, 514)
        Me.btntopup.Name = "btntopup"
        Me.btntopup.Size = New System.Drawing.Size(142, 27)
        Me.btntopup.TabIndex = 144
        Me.btntopup.Text = "Top Up"
        Me.btntopup.UseVisualStyleBackColor = False
        Me.btntopup.Visible = False
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(168, 352)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRICH.TabIndex = 136
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(168, 328)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMultiplier.TabIndex = 135
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(16, 352)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDRICH.TabIndex = 136
        Me.lblFRDRICH.Text = "c) Opportunities Fund"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(16, 328)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDMultiplier.TabIndex = 135
        Me.lblFRDMultiplier.Text = "b) Bluechip Fund"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(168, 400)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDProtecter.TabIndex = 139
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(168, 376)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDBalance.TabIndex = 138
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(168, 304)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDGrowth.TabIndex = 134
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(16, 400)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDProtecter.TabIndex = 139
        Me.lblFRDProtecter.Text = "e)  Income Fund"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(16, 376)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDBalanced.TabIndex = 138
        Me.lblFRDBalanced.Text = "d) Multi Cap Balanced Fund"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(16, 304)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(144, 16)
        Me.lblFRDGrowth.TabIndex = 134
        Me.lblFRDGrowth.Text = "a) Multi Cap Growth Fund"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 32)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "Choice of Portfolio Stratergy"
        '
        'cmbPortfolio
        '
        Me.cmbPortfolio.AllowDrop = True
        Me.cmbPortfolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPortfolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPortfolio.ItemHeight = 13
        Me.cmbPortfolio.Items.AddRange(New Object() {"LifeCycle Based", "Fixed"})
        Me.cmbPortfolio.Location = New System.Drawing.Point(112, 160)
        Me.cmbPortfolio.Name = "cmbPortfolio"
        Me.cmbPortfolio.Size = New System.Drawing.Size(104, 21)
        Me.cmbPortfolio.TabIndex = 126
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(560, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 20)
        Me.Label7.TabIndex = 125
        Me.Label7.Text = "Premium Payment Term"
        Me.Label7.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(280, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 32)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "Premium Payment Option:"
        '
        'CmbPPo
        '
        Me.CmbPPo.AllowDrop = True
        Me.CmbPPo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPPo.Items.AddRange(New Object() {"One pay", "Five pay", "Regular Pay"})
        Me.CmbPPo.Location = New System.Drawing.Point(400, 64)
        Me.CmbPPo.Name = "CmbPPo"
        Me.CmbPPo.Size = New System.Drawing.Size(128, 21)
        Me.CmbPPo.TabIndex = 123
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(112, 200)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(112, 21)
        Me.cmbSalesChannel.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 120
        Me.Label5.Text = "Sales Channel"
        '
        'txtPODTerm
        '
        Me.txtPODTerm.Location = New System.Drawing.Point(496, 104)
        Me.txtPODTerm.Name = "txtPODTerm"
        Me.txtPODTerm.ReadOnly = True
        Me.txtPODTerm.Size = New System.Drawing.Size(56, 20)
        Me.txtPODTerm.TabIndex = 40
        Me.txtPODTerm.TabStop = False
        Me.txtPODTerm.Text = "10"
        Me.txtPODTerm.Visible = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(496, 651)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 35
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(328, 651)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 34
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(224, 651)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 33
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(96, 651)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 32
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(600, 627)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(128, 12)
        Me.chkLAEBIProofProvided.TabIndex = 36
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        Me.chkLAEBIProofProvided.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 651)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 22)
        Me.btnDelete.TabIndex = 39
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(88, 627)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 27
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 627)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 26
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 627)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 29
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(552, 627)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 31
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 603)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(230, 21)
        Me.cmbLAIdentityProof.TabIndex = 25
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 603)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(164, 21)
        Me.cmbLAAddressProof.TabIndex = 23
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 603)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 21
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(600, 656)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(168, 16)
        Me.chkLANomProposerAppointee.TabIndex = 38
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        Me.chkLANomProposerAppointee.UseVisualStyleBackColor = False
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(600, 640)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(150, 16)
        Me.chkLAHtWt.TabIndex = 37
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        Me.chkLAHtWt.UseVisualStyleBackColor = False
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(248, 627)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 28
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(496, 627)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 30
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(456, 603)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 24
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(184, 603)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 22
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 603)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
        Me.lblLAApplicationNo.TabIndex = 20
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(8, 576)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 128)
        Me.lblLAMain.TabIndex = 19
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(464, 514)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 27)
        Me.btnGenerateEBI.TabIndex = 18
        Me.btnGenerateEBI.Text = "Generate EBI"
        Me.btnGenerateEBI.UseVisualStyleBackColor = False
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(304, 514)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 27)
        Me.btnGenerateQPE.TabIndex = 17
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        Me.btnGenerateQPE.UseVisualStyleBackColor = False
        '
        'txtPODTotalFirstpremium
        '
        Me.txtPODTotalFirstpremium.Location = New System.Drawing.Point(400, 168)
        Me.txtPODTotalFirstpremium.Name = "txtPODTotalFirstpremium"
        Me.txtPODTotalFirstpremium.ReadOnly = True
        Me.txtPODTotalFirstpremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODTotalFirstpremium.TabIndex = 12
        Me.txtPODTotalFirstpremium.TabStop = False
        Me.txtPODTotalFirstpremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(280, 168)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(108, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 11
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.Location = New System.Drawing.Point(280, 200)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Location = New System.Drawing.Point(400, 200)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(96, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Enabled = False
        Me.txtPODSumAssured.Location = New System.Drawing.Point(400, 136)
        Me.txtPODSumAssured.MaxLength = 14
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSumAssured.TabIndex = 16
        Me.txtPODSumAssured.TabStop = False
        Me.txtPODSumAssured.Text = "0"
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(112, 128)
        Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
        Me.txtPODAnnualPremium.ReadOnly = True
        Me.txtPODAnnualPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODAnnualPremium.TabIndex = 14
        Me.txtPODAnnualPremium.TabStop = False
        Me.txtPODAnnualPremium.Text = "0"
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.AllowDrop = True
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half Yearly", "Monthly-ECS", "Monthly-CC", "Monthly-DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(112, 56)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(120, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Location = New System.Drawing.Point(112, 80)
        Me.txtPODModalPremium.MaxLength = 10
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(120, 20)
        Me.txtPODModalPremium.TabIndex = 7
        Me.txtPODModalPremium.Text = "0"
        '
        'lblPODInfo
        '
        Me.lblPODInfo.Location = New System.Drawing.Point(6, 106)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(262, 20)
        Me.lblPODInfo.TabIndex = 10
        Me.lblPODInfo.Text = "* Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(280, 136)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(72, 20)
        Me.lblPODSumAssured.TabIndex = 15
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(6, 130)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODAnnualPremium.TabIndex = 13
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(280, 112)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(104, 20)
        Me.lblPODTermofIllustration.TabIndex = 8
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.Location = New System.Drawing.Point(6, 81)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODModalPremium.TabIndex = 6
        Me.lblPODModalPremium.Text = "Modal Premium*"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(6, 54)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 22)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Payment Mode"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 31)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(752, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(288, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(240, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix Elite Wealth II (UA3)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(344, 584)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 21)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Identity Proof"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(472, 584)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 21)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Income Proof"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(368, 640)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 20)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Mode of Payment FPD"
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(600, 640)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox1.TabIndex = 38
        Me.CheckBox1.Text = "Nom / Proposer / Appointee"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(368, 616)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 20)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Collected First Premium"
        '
        'txtPODPPT
        '
        Me.txtPODPPT.Location = New System.Drawing.Point(688, 104)
        Me.txtPODPPT.Name = "txtPODPPT"
        Me.txtPODPPT.ReadOnly = True
        Me.txtPODPPT.Size = New System.Drawing.Size(56, 20)
        Me.txtPODPPT.TabIndex = 40
        Me.txtPODPPT.TabStop = False
        Me.txtPODPPT.Text = "10"
        Me.txtPODPPT.Visible = False
        '
        'lblFndAll
        '
        Me.lblFndAll.BackColor = System.Drawing.Color.White
        Me.lblFndAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFndAll.Location = New System.Drawing.Point(8, 280)
        Me.lblFndAll.Name = "lblFndAll"
        Me.lblFndAll.Size = New System.Drawing.Size(136, 16)
        Me.lblFndAll.TabIndex = 142
        Me.lblFndAll.Text = "Fund Allocation"
        '
        'cmbPODSAPerc
        '
        Me.cmbPODSAPerc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSAPerc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODSAPerc.ItemHeight = 13
        Me.cmbPODSAPerc.Items.AddRange(New Object() {"125", "1000"})
        Me.cmbPODSAPerc.Location = New System.Drawing.Point(688, 136)
        Me.cmbPODSAPerc.Name = "cmbPODSAPerc"
        Me.cmbPODSAPerc.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODSAPerc.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(568, 136)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 20)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Sum Assured %"
        '
        'lblMaxiV
        '
        Me.lblMaxiV.BackColor = System.Drawing.Color.White
        Me.lblMaxiV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxiV.Location = New System.Drawing.Point(16, 448)
        Me.lblMaxiV.Name = "lblMaxiV"
        Me.lblMaxiV.Size = New System.Drawing.Size(152, 16)
        Me.lblMaxiV.TabIndex = 193
        Me.lblMaxiV.Text = "g) Maximiser V"
        '
        'txtMaximiserV
        '
        Me.txtMaximiserV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaximiserV.Location = New System.Drawing.Point(168, 448)
        Me.txtMaximiserV.MaxLength = 3
        Me.txtMaximiserV.Name = "txtMaximiserV"
        Me.txtMaximiserV.Size = New System.Drawing.Size(61, 20)
        Me.txtMaximiserV.TabIndex = 194
        Me.txtMaximiserV.Text = "0"
        '
        'EliteWealthII
        '
        Me.Controls.Add(Me.GPILN)
        Me.Name = "EliteWealthII"
        Me.Size = New System.Drawing.Size(776, 712)
        Me.GPILN.ResumeLayout(False)
        Me.GPILN.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
