Imports CrystalDecisions.Shared

Partial Public Class SavingSuraksha
    Inherits Product

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPrmumPaymntMode = New System.Windows.Forms.GroupBox
        Me.txtPPT = New System.Windows.Forms.TextBox
        Me.cmbPPT = New System.Windows.Forms.ComboBox
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.txtTotalFirstPremium = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbSAMult = New System.Windows.Forms.ComboBox
        Me.lblSalesChannel = New System.Windows.Forms.Label
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.cmbPolicyTerm = New System.Windows.Forms.ComboBox
        Me.cmbPPO = New System.Windows.Forms.ComboBox
        Me.lblPPO = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.txtSumAssured = New System.Windows.Forms.TextBox
        Me.lblSumAssured = New System.Windows.Forms.Label
        Me.txtAnnualizedPremium = New System.Windows.Forms.TextBox
        Me.lblAnnualizedPremium = New System.Windows.Forms.Label
        Me.cmbPremiumPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPremiumPaymentMode = New System.Windows.Forms.Label
        Me.txtModalPremium = New System.Windows.Forms.TextBox
        Me.lblModalPremium = New System.Windows.Forms.Label
        Me.lblPPT = New System.Windows.Forms.Label
        Me.lblPolicyTerm = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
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
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblPrmumPaymntMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPrmumPaymntMode
        '
        Me.lblPrmumPaymntMode.BackColor = System.Drawing.Color.White
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtPPT)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbPPT)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblPODECSCity)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbPODECSCity)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtTotalFirstPremium)
        Me.lblPrmumPaymntMode.Controls.Add(Me.Label8)
        Me.lblPrmumPaymntMode.Controls.Add(Me.Label5)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbSAMult)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblSalesChannel)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbSalesChannel)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbPolicyTerm)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbPPO)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblPPO)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblPODInfoMain)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtSumAssured)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblSumAssured)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtAnnualizedPremium)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblAnnualizedPremium)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbPremiumPaymentMode)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblPremiumPaymentMode)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtModalPremium)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblModalPremium)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblPPT)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblPolicyTerm)
        Me.lblPrmumPaymntMode.Controls.Add(Me.ChkNRI)
        Me.lblPrmumPaymntMode.Controls.Add(Me.ChkPan)
        Me.lblPrmumPaymntMode.Controls.Add(Me.chkFrm60)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbLAPayModeFPD)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblPayModefpd)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.lblPrmumPaymntMode.Controls.Add(Me.chkLAEBIProofProvided)
        Me.lblPrmumPaymntMode.Controls.Add(Me.btnDelete)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbLAIncomeProof)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLAIncomeProof)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtLAMICRCode)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtLAPinCode)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbLAIdentityProof)
        Me.lblPrmumPaymntMode.Controls.Add(Me.cmbLAAddressProof)
        Me.lblPrmumPaymntMode.Controls.Add(Me.txtLAApplicationNo)
        Me.lblPrmumPaymntMode.Controls.Add(Me.chkLANomProposerAppointee)
        Me.lblPrmumPaymntMode.Controls.Add(Me.chkLAHtWt)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLAMICRCode)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLAPinCode)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLAIdentityProof)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLAAddressProof)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLAApplicationNo)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblLAMain)
        Me.lblPrmumPaymntMode.Controls.Add(Me.btnGenerateEBI)
        Me.lblPrmumPaymntMode.Controls.Add(Me.btnGenerateQPE)
        Me.lblPrmumPaymntMode.Controls.Add(Me.lblInfo)
        Me.lblPrmumPaymntMode.Location = New System.Drawing.Point(0, -4)
        Me.lblPrmumPaymntMode.Name = "lblPrmumPaymntMode"
        Me.lblPrmumPaymntMode.Size = New System.Drawing.Size(764, 530)
        Me.lblPrmumPaymntMode.TabIndex = 0
        Me.lblPrmumPaymntMode.TabStop = False
        '
        'txtPPT
        '
        Me.txtPPT.Location = New System.Drawing.Point(534, 76)
        Me.txtPPT.Name = "txtPPT"
        Me.txtPPT.Size = New System.Drawing.Size(124, 20)
        Me.txtPPT.TabIndex = 211
        Me.txtPPT.Text = "10"
        Me.txtPPT.Visible = False
        '
        'cmbPPT
        '
        Me.cmbPPT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPPT.Location = New System.Drawing.Point(530, 74)
        Me.cmbPPT.Name = "cmbPPT"
        Me.cmbPPT.Size = New System.Drawing.Size(126, 21)
        Me.cmbPPT.TabIndex = 210
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(20, 274)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(120, 20)
        Me.lblPODECSCity.TabIndex = 209
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(180, 274)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(124, 21)
        Me.cmbPODECSCity.TabIndex = 208
        Me.cmbPODECSCity.Visible = False
        '
        'txtTotalFirstPremium
        '
        Me.txtTotalFirstPremium.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtTotalFirstPremium.Enabled = False
        Me.txtTotalFirstPremium.Location = New System.Drawing.Point(530, 226)
        Me.txtTotalFirstPremium.MaxLength = 8
        Me.txtTotalFirstPremium.Name = "txtTotalFirstPremium"
        Me.txtTotalFirstPremium.ReadOnly = True
        Me.txtTotalFirstPremium.Size = New System.Drawing.Size(130, 20)
        Me.txtTotalFirstPremium.TabIndex = 207
        Me.txtTotalFirstPremium.TabStop = False
        Me.txtTotalFirstPremium.Text = ""
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(368, 226)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 20)
        Me.Label8.TabIndex = 206
        Me.Label8.Text = "Total First Premium (Rs.)"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(22, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 20)
        Me.Label5.TabIndex = 167
        Me.Label5.Text = "Sum Assured multiple"
        '
        'cmbSAMult
        '
        Me.cmbSAMult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSAMult.ItemHeight = 13
        Me.cmbSAMult.Items.AddRange(New Object() {"7", "10"})
        Me.cmbSAMult.Location = New System.Drawing.Point(180, 196)
        Me.cmbSAMult.Name = "cmbSAMult"
        Me.cmbSAMult.Size = New System.Drawing.Size(126, 21)
        Me.cmbSAMult.TabIndex = 165
        '
        'lblSalesChannel
        '
        Me.lblSalesChannel.Location = New System.Drawing.Point(370, 190)
        Me.lblSalesChannel.Name = "lblSalesChannel"
        Me.lblSalesChannel.Size = New System.Drawing.Size(130, 18)
        Me.lblSalesChannel.TabIndex = 163
        Me.lblSalesChannel.Text = "Sales Channel"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA,Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(532, 184)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(121, 21)
        Me.cmbSalesChannel.TabIndex = 162
        '
        'cmbPolicyTerm
        '
        Me.cmbPolicyTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyTerm.Items.AddRange(New Object() {"10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
        Me.cmbPolicyTerm.Location = New System.Drawing.Point(180, 234)
        Me.cmbPolicyTerm.Name = "cmbPolicyTerm"
        Me.cmbPolicyTerm.Size = New System.Drawing.Size(124, 21)
        Me.cmbPolicyTerm.Sorted = True
        Me.cmbPolicyTerm.TabIndex = 161
        '
        'cmbPPO
        '
        Me.cmbPPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPPO.Items.AddRange(New Object() {"Regular Pay", "Limited Pay"})
        Me.cmbPPO.Location = New System.Drawing.Point(178, 72)
        Me.cmbPPO.Name = "cmbPPO"
        Me.cmbPPO.Size = New System.Drawing.Size(126, 21)
        Me.cmbPPO.TabIndex = 160
        '
        'lblPPO
        '
        Me.lblPPO.Location = New System.Drawing.Point(24, 74)
        Me.lblPPO.Name = "lblPPO"
        Me.lblPPO.Size = New System.Drawing.Size(132, 18)
        Me.lblPPO.TabIndex = 159
        Me.lblPPO.Text = "Premium payment option"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 42)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(752, 16)
        Me.lblPODInfoMain.TabIndex = 158
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'txtSumAssured
        '
        Me.txtSumAssured.Location = New System.Drawing.Point(532, 146)
        Me.txtSumAssured.Name = "txtSumAssured"
        Me.txtSumAssured.ReadOnly = True
        Me.txtSumAssured.Size = New System.Drawing.Size(124, 20)
        Me.txtSumAssured.TabIndex = 155
        Me.txtSumAssured.Text = ""
        '
        'lblSumAssured
        '
        Me.lblSumAssured.Location = New System.Drawing.Point(370, 150)
        Me.lblSumAssured.Name = "lblSumAssured"
        Me.lblSumAssured.Size = New System.Drawing.Size(134, 16)
        Me.lblSumAssured.TabIndex = 154
        Me.lblSumAssured.Text = "Sum Assured (Rs.)"
        '
        'txtAnnualizedPremium
        '
        Me.txtAnnualizedPremium.Location = New System.Drawing.Point(532, 110)
        Me.txtAnnualizedPremium.Name = "txtAnnualizedPremium"
        Me.txtAnnualizedPremium.ReadOnly = True
        Me.txtAnnualizedPremium.Size = New System.Drawing.Size(124, 20)
        Me.txtAnnualizedPremium.TabIndex = 153
        Me.txtAnnualizedPremium.Text = ""
        '
        'lblAnnualizedPremium
        '
        Me.lblAnnualizedPremium.Location = New System.Drawing.Point(370, 110)
        Me.lblAnnualizedPremium.Name = "lblAnnualizedPremium"
        Me.lblAnnualizedPremium.Size = New System.Drawing.Size(142, 16)
        Me.lblAnnualizedPremium.TabIndex = 152
        Me.lblAnnualizedPremium.Text = "Annualized premium (Rs.)"
        '
        'cmbPremiumPaymentMode
        '
        Me.cmbPremiumPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPremiumPaymentMode.Items.AddRange(New Object() {"Yearly", "Half Yearly", "Monthly-ECS", "Monthly-Direct Debit", "Monthly-CC"})
        Me.cmbPremiumPaymentMode.Location = New System.Drawing.Point(180, 118)
        Me.cmbPremiumPaymentMode.Name = "cmbPremiumPaymentMode"
        Me.cmbPremiumPaymentMode.Size = New System.Drawing.Size(124, 21)
        Me.cmbPremiumPaymentMode.TabIndex = 146
        '
        'lblPremiumPaymentMode
        '
        Me.lblPremiumPaymentMode.Location = New System.Drawing.Point(24, 120)
        Me.lblPremiumPaymentMode.Name = "lblPremiumPaymentMode"
        Me.lblPremiumPaymentMode.Size = New System.Drawing.Size(138, 18)
        Me.lblPremiumPaymentMode.TabIndex = 145
        Me.lblPremiumPaymentMode.Text = "Premium Frequency"
        '
        'txtModalPremium
        '
        Me.txtModalPremium.Location = New System.Drawing.Point(180, 156)
        Me.txtModalPremium.Name = "txtModalPremium"
        Me.txtModalPremium.Size = New System.Drawing.Size(124, 20)
        Me.txtModalPremium.TabIndex = 144
        Me.txtModalPremium.Text = ""
        '
        'lblModalPremium
        '
        Me.lblModalPremium.Location = New System.Drawing.Point(24, 158)
        Me.lblModalPremium.Name = "lblModalPremium"
        Me.lblModalPremium.Size = New System.Drawing.Size(90, 16)
        Me.lblModalPremium.TabIndex = 143
        Me.lblModalPremium.Text = "Modal Premium"
        '
        'lblPPT
        '
        Me.lblPPT.Location = New System.Drawing.Point(370, 74)
        Me.lblPPT.Name = "lblPPT"
        Me.lblPPT.Size = New System.Drawing.Size(134, 18)
        Me.lblPPT.TabIndex = 142
        Me.lblPPT.Text = "Premium payment term"
        '
        'lblPolicyTerm
        '
        Me.lblPolicyTerm.Location = New System.Drawing.Point(24, 240)
        Me.lblPolicyTerm.Name = "lblPolicyTerm"
        Me.lblPolicyTerm.Size = New System.Drawing.Size(70, 16)
        Me.lblPolicyTerm.TabIndex = 139
        Me.lblPolicyTerm.Text = "Policy Term"
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(598, 502)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(170, 15)
        Me.ChkNRI.TabIndex = 138
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(448, 500)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(54, 15)
        Me.ChkPan.TabIndex = 44
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(514, 502)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 45
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(492, 464)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = iRowsPerPage_SnPM
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 466)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 39
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 462)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 38
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(84, 458)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 37
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 438)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 14)
        Me.chkLAEBIProofProvided.TabIndex = 41
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 466)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(70, 22)
        Me.btnDelete.TabIndex = 44
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 436)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 32
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 436)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 21)
        Me.lblLAIncomeProof.TabIndex = 31
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 438)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 34
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 440)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 36
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(524, 412)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(228, 21)
        Me.cmbLAIdentityProof.TabIndex = 30
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 414)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(164, 21)
        Me.cmbLAAddressProof.TabIndex = 28
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 412)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(64, 20)
        Me.txtLAApplicationNo.TabIndex = 26
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 470)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 43
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 454)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 42
        Me.chkLAHtWt.Text = "Premium"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 440)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 33
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(490, 440)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 35
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(454, 416)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 29
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(178, 416)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 27
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 414)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 25
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 396)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 130)
        Me.lblLAMain.TabIndex = 24
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(350, 366)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 23
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(192, 366)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 22
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(6, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(752, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix Savings Suraksha (E11)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SavingSuraksha
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblPrmumPaymntMode)
        Me.Name = "SavingSuraksha"
        Me.Size = New System.Drawing.Size(764, 526)
        Me.lblPrmumPaymntMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
