Partial Public Class EarlyCashSolution
    Inherits LAProducts.Product
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPLG = New System.Windows.Forms.GroupBox
        Me.cmbCashStartYear = New System.Windows.Forms.ComboBox
        Me.lblCashStartYear = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbCashBenefitMode = New System.Windows.Forms.ComboBox
        Me.lblCashBenefitMode = New System.Windows.Forms.Label
        Me.txtSumAssured = New System.Windows.Forms.TextBox
        Me.cmbSAMult = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.lblSumAssured = New System.Windows.Forms.Label
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.lblPODAnnualPremium = New System.Windows.Forms.Label
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtAnnualPremium = New System.Windows.Forms.TextBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPaymode = New System.Windows.Forms.Label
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
        Me.txtTotalFirstPremium = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GPLG.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPLG
        '
        Me.GPLG.BackColor = System.Drawing.Color.White
        Me.GPLG.Controls.Add(Me.txtTotalFirstPremium)
        Me.GPLG.Controls.Add(Me.Label8)
        Me.GPLG.Controls.Add(Me.cmbCashStartYear)
        Me.GPLG.Controls.Add(Me.lblCashStartYear)
        Me.GPLG.Controls.Add(Me.lblPODECSCity)
        Me.GPLG.Controls.Add(Me.cmbPODECSCity)
        Me.GPLG.Controls.Add(Me.txtPODModalPremium)
        Me.GPLG.Controls.Add(Me.Label10)
        Me.GPLG.Controls.Add(Me.Label4)
        Me.GPLG.Controls.Add(Me.cmbCashBenefitMode)
        Me.GPLG.Controls.Add(Me.lblCashBenefitMode)
        Me.GPLG.Controls.Add(Me.txtSumAssured)
        Me.GPLG.Controls.Add(Me.cmbSAMult)
        Me.GPLG.Controls.Add(Me.Label3)
        Me.GPLG.Controls.Add(Me.ChkNRI)
        Me.GPLG.Controls.Add(Me.lblSumAssured)
        Me.GPLG.Controls.Add(Me.ChkPan)
        Me.GPLG.Controls.Add(Me.chkFrm60)
        Me.GPLG.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPLG.Controls.Add(Me.cmbSalesChannel)
        Me.GPLG.Controls.Add(Me.Label9)
        Me.GPLG.Controls.Add(Me.txtAnnualPremium)
        Me.GPLG.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPLG.Controls.Add(Me.lblPaymode)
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
        'cmbCashStartYear
        '
        Me.cmbCashStartYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCashStartYear.Items.AddRange(New Object() {"6", "8"})
        Me.cmbCashStartYear.Location = New System.Drawing.Point(176, 264)
        Me.cmbCashStartYear.Name = "cmbCashStartYear"
        Me.cmbCashStartYear.Size = New System.Drawing.Size(152, 21)
        Me.cmbCashStartYear.TabIndex = 201
        '
        'lblCashStartYear
        '
        Me.lblCashStartYear.Location = New System.Drawing.Point(24, 272)
        Me.lblCashStartYear.Name = "lblCashStartYear"
        Me.lblCashStartYear.Size = New System.Drawing.Size(120, 16)
        Me.lblCashStartYear.TabIndex = 200
        Me.lblCashStartYear.Text = "Cash Start Year"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(392, 120)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(120, 20)
        Me.lblPODECSCity.TabIndex = 198
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(568, 112)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(168, 21)
        Me.cmbPODECSCity.TabIndex = 199
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Location = New System.Drawing.Point(176, 112)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(152, 20)
        Me.txtPODModalPremium.TabIndex = 197
        Me.txtPODModalPremium.Text = ""
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(24, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(136, 20)
        Me.Label10.TabIndex = 196
        Me.Label10.Text = "Modal Premium (Rs.)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(752, 16)
        Me.Label4.TabIndex = 187
        Me.Label4.Text = "Please Enter Product Details"
        '
        'cmbCashBenefitMode
        '
        Me.cmbCashBenefitMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCashBenefitMode.Items.AddRange(New Object() {"Yearly", "Monthly"})
        Me.cmbCashBenefitMode.Location = New System.Drawing.Point(176, 192)
        Me.cmbCashBenefitMode.Name = "cmbCashBenefitMode"
        Me.cmbCashBenefitMode.Size = New System.Drawing.Size(152, 21)
        Me.cmbCashBenefitMode.TabIndex = 185
        '
        'lblCashBenefitMode
        '
        Me.lblCashBenefitMode.Location = New System.Drawing.Point(24, 200)
        Me.lblCashBenefitMode.Name = "lblCashBenefitMode"
        Me.lblCashBenefitMode.Size = New System.Drawing.Size(120, 16)
        Me.lblCashBenefitMode.TabIndex = 184
        Me.lblCashBenefitMode.Text = "Cash Benefit Mode"
        '
        'txtSumAssured
        '
        Me.txtSumAssured.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtSumAssured.Enabled = False
        Me.txtSumAssured.Location = New System.Drawing.Point(568, 200)
        Me.txtSumAssured.Name = "txtSumAssured"
        Me.txtSumAssured.Size = New System.Drawing.Size(168, 20)
        Me.txtSumAssured.TabIndex = 183
        Me.txtSumAssured.Text = ""
        '
        'cmbSAMult
        '
        Me.cmbSAMult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAMult.Items.AddRange(New Object() {"7", "10"})
        Me.cmbSAMult.Location = New System.Drawing.Point(176, 152)
        Me.cmbSAMult.Name = "cmbSAMult"
        Me.cmbSAMult.Size = New System.Drawing.Size(152, 21)
        Me.cmbSAMult.TabIndex = 182
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 24)
        Me.Label3.TabIndex = 181
        Me.Label3.Text = "Sum Assured Multiple"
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
        Me.lblSumAssured.Location = New System.Drawing.Point(392, 200)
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
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(392, 160)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(140, 24)
        Me.lblPODAnnualPremium.TabIndex = 157
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(176, 232)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(152, 21)
        Me.cmbSalesChannel.TabIndex = 123
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 240)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 16)
        Me.Label9.TabIndex = 122
        Me.Label9.Text = "Sales Channel"
        '
        'txtAnnualPremium
        '
        Me.txtAnnualPremium.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtAnnualPremium.Enabled = False
        Me.txtAnnualPremium.Location = New System.Drawing.Point(568, 160)
        Me.txtAnnualPremium.MaxLength = 8
        Me.txtAnnualPremium.Name = "txtAnnualPremium"
        Me.txtAnnualPremium.Size = New System.Drawing.Size(168, 20)
        Me.txtAnnualPremium.TabIndex = 121
        Me.txtAnnualPremium.Text = "0"
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPaymentMode.ItemHeight = 13
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-Cash/Cheque", "Monthly-ECS", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(176, 72)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(152, 21)
        Me.cmbPODPaymentMode.TabIndex = 113
        '
        'lblPaymode
        '
        Me.lblPaymode.Location = New System.Drawing.Point(24, 80)
        Me.lblPaymode.Name = "lblPaymode"
        Me.lblPaymode.Size = New System.Drawing.Size(154, 14)
        Me.lblPaymode.TabIndex = 103
        Me.lblPaymode.Text = "Mode of Premium Payment"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(366, 296)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 24
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(6, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(752, 18)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Contoso Life Early Cash Solution "
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.PinCode = ""
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(404, 382)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 67
        Me.MicrCode = ""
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
        Me.TotalFPD = ""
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
        Me.AppNo = ""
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
        Me.lblLAMain.Location = New System.Drawing.Point(4, 332)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 136)
        Me.lblLAMain.TabIndex = 57
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtTotalFirstPremium
        '
        Me.txtTotalFirstPremium.Enabled = False
        Me.txtTotalFirstPremium.Location = New System.Drawing.Point(568, 232)
        Me.txtTotalFirstPremium.MaxLength = 8
        Me.txtTotalFirstPremium.Name = "txtTotalFirstPremium"
        Me.txtTotalFirstPremium.ReadOnly = True
        Me.txtTotalFirstPremium.Size = New System.Drawing.Size(168, 20)
        Me.txtTotalFirstPremium.TabIndex = 203
        Me.txtTotalFirstPremium.TabStop = False
        Me.txtTotalFirstPremium.Text = ""
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(392, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 20)
        Me.Label8.TabIndex = 202
        Me.Label8.Text = "Total First Premium (Rs.)"
        '
        'EarlyCashSolution
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPLG)
        Me.Name = "EarlyCashSolution"
        Me.Size = New System.Drawing.Size(764, 480)
        Me.GPLG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
