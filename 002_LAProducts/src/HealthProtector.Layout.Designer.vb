Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System

Partial Public Class HealthProtector
    Inherits LAProducts.Product
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPCC = New System.Windows.Forms.GroupBox
        Me.txtPODSpouseAge = New System.Windows.Forms.TextBox
        Me.lblFRDSpouseAge = New System.Windows.Forms.Label
        Me.txtHolderParentIBR = New System.Windows.Forms.TextBox
        Me.lblHolderParentIBR = New System.Windows.Forms.Label
        Me.txtHealthReimburse = New System.Windows.Forms.TextBox
        Me.lblHealthReimburse = New System.Windows.Forms.Label
        Me.cmbPODSPYear = New System.Windows.Forms.ComboBox
        Me.cmbPODSPMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODSPDay = New System.Windows.Forms.ComboBox
        Me.lblPODParentDateofBirth = New System.Windows.Forms.Label
        Me.txtStEduCess = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPPo = New System.Windows.Forms.TextBox
        Me.txtModalPremium = New System.Windows.Forms.TextBox
        Me.cmbPODPCYear = New System.Windows.Forms.ComboBox
        Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODPCDay = New System.Windows.Forms.ComboBox
        Me.lblPODPolicyDate = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblLoan = New System.Windows.Forms.Label
        Me.txtHolderIBR = New System.Windows.Forms.TextBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbCoverageOption = New System.Windows.Forms.ComboBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtPremInst = New System.Windows.Forms.TextBox
        Me.txtHPPremInst = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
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
        Me.lblFRDinfo4 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageAge1 = New System.Windows.Forms.TextBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageTerm1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.txtFRDRiderSumAssured1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.lblHolderIBR = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtAnnualPremium = New System.Windows.Forms.TextBox
        Me.cmbPremFreq = New System.Windows.Forms.ComboBox
        Me.cmbPayOption = New System.Windows.Forms.ComboBox
        Me.lblDeathBenefit = New System.Windows.Forms.Label
        Me.GPCC.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPCC
        '
        Me.GPCC.BackColor = System.Drawing.Color.White
        Me.GPCC.Controls.Add(Me.txtPODSpouseAge)
        Me.GPCC.Controls.Add(Me.lblFRDSpouseAge)
        Me.GPCC.Controls.Add(Me.txtHolderParentIBR)
        Me.GPCC.Controls.Add(Me.lblHolderParentIBR)
        Me.GPCC.Controls.Add(Me.txtHealthReimburse)
        Me.GPCC.Controls.Add(Me.lblHealthReimburse)
        Me.GPCC.Controls.Add(Me.cmbPODSPYear)
        Me.GPCC.Controls.Add(Me.cmbPODSPMonth)
        Me.GPCC.Controls.Add(Me.cmbPODSPDay)
        Me.GPCC.Controls.Add(Me.lblPODParentDateofBirth)
        Me.GPCC.Controls.Add(Me.txtStEduCess)
        Me.GPCC.Controls.Add(Me.Label2)
        Me.GPCC.Controls.Add(Me.txtPPo)
        Me.GPCC.Controls.Add(Me.txtModalPremium)
        Me.GPCC.Controls.Add(Me.cmbPODPCYear)
        Me.GPCC.Controls.Add(Me.cmbPODPCMonth)
        Me.GPCC.Controls.Add(Me.cmbPODPCDay)
        Me.GPCC.Controls.Add(Me.lblPODPolicyDate)
        Me.GPCC.Controls.Add(Me.Label6)
        Me.GPCC.Controls.Add(Me.lblLoan)
        Me.GPCC.Controls.Add(Me.txtHolderIBR)
        Me.GPCC.Controls.Add(Me.ChkPan)
        Me.GPCC.Controls.Add(Me.chkFrm60)
        Me.GPCC.Controls.Add(Me.cmbCoverageOption)
        Me.GPCC.Controls.Add(Me.cmbSalesChannel)
        Me.GPCC.Controls.Add(Me.Label10)
        Me.GPCC.Controls.Add(Me.txtTotFirstPrem)
        Me.GPCC.Controls.Add(Me.txtServiceTax)
        Me.GPCC.Controls.Add(Me.txtEduCess)
        Me.GPCC.Controls.Add(Me.txtPremInst)
        Me.GPCC.Controls.Add(Me.txtHPPremInst)
        Me.GPCC.Controls.Add(Me.Label1)
        Me.GPCC.Controls.Add(Me.Label8)
        Me.GPCC.Controls.Add(Me.Label5)
        Me.GPCC.Controls.Add(Me.Label4)
        Me.GPCC.Controls.Add(Me.Label3)
        Me.GPCC.Controls.Add(Me.lblPODECSCity)
        Me.GPCC.Controls.Add(Me.cmbPODECSCity)
        Me.GPCC.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPCC.Controls.Add(Me.lblPayModefpd)
        Me.GPCC.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPCC.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPCC.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPCC.Controls.Add(Me.btnDelete)
        Me.GPCC.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPCC.Controls.Add(Me.lblLAIncomeProof)
        Me.GPCC.Controls.Add(Me.txtLAMICRCode)
        Me.GPCC.Controls.Add(Me.txtLAPinCode)
        Me.GPCC.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPCC.Controls.Add(Me.cmbLAAddressProof)
        Me.GPCC.Controls.Add(Me.txtLAApplicationNo)
        Me.GPCC.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPCC.Controls.Add(Me.chkLAHtWt)
        Me.GPCC.Controls.Add(Me.lblLAMICRCode)
        Me.GPCC.Controls.Add(Me.lblLAPinCode)
        Me.GPCC.Controls.Add(Me.lblLAIdentityProof)
        Me.GPCC.Controls.Add(Me.lblLAAddressProof)
        Me.GPCC.Controls.Add(Me.lblLAApplicationNo)
        Me.GPCC.Controls.Add(Me.lblLAMain)
        Me.GPCC.Controls.Add(Me.lblFRDinfo4)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageAge1)
        Me.GPCC.Controls.Add(Me.chkFRDRider1)
        Me.GPCC.Controls.Add(Me.lblFRDinfo3)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageTerm1)
        Me.GPCC.Controls.Add(Me.lblFRDinfo2)
        Me.GPCC.Controls.Add(Me.txtFRDRiderSumAssured1)
        Me.GPCC.Controls.Add(Me.lblFRDinfo1)
        Me.GPCC.Controls.Add(Me.txtPODSumAssured)
        Me.GPCC.Controls.Add(Me.lblPODSumAssured)
        Me.GPCC.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPCC.Controls.Add(Me.lblHolderIBR)
        Me.GPCC.Controls.Add(Me.btnGenerateEBI)
        Me.GPCC.Controls.Add(Me.btnGenerateQPE)
        Me.GPCC.Controls.Add(Me.lblPODInfoMain)
        Me.GPCC.Controls.Add(Me.lblInfo)
        Me.GPCC.Controls.Add(Me.Label11)
        Me.GPCC.Controls.Add(Me.Label13)
        Me.GPCC.Controls.Add(Me.Label14)
        Me.GPCC.Controls.Add(Me.txtAnnualPremium)
        Me.GPCC.Controls.Add(Me.cmbPremFreq)
        Me.GPCC.Controls.Add(Me.cmbPayOption)
        Me.GPCC.Controls.Add(Me.lblDeathBenefit)
        Me.GPCC.Location = New System.Drawing.Point(0, -4)
        Me.GPCC.Name = "GPCC"
        Me.GPCC.Size = New System.Drawing.Size(761, 621)
        Me.GPCC.TabIndex = 0
        Me.GPCC.TabStop = False
        '
        'txtPODSpouseAge
        '
        Me.txtPODSpouseAge.Location = New System.Drawing.Point(161, 279)
        Me.txtPODSpouseAge.Name = "txtPODSpouseAge"
        Me.txtPODSpouseAge.ReadOnly = True
        Me.txtPODSpouseAge.Size = New System.Drawing.Size(148, 20)
        Me.txtPODSpouseAge.TabIndex = 199
        Me.txtPODSpouseAge.TabStop = False
        Me.txtPODSpouseAge.Text = "0"
        '
        'lblFRDSpouseAge
        '
        Me.lblFRDSpouseAge.BackColor = System.Drawing.Color.White
        Me.lblFRDSpouseAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDSpouseAge.Location = New System.Drawing.Point(1, 279)
        Me.lblFRDSpouseAge.Name = "lblFRDSpouseAge"
        Me.lblFRDSpouseAge.Size = New System.Drawing.Size(162, 20)
        Me.lblFRDSpouseAge.TabIndex = 198
        Me.lblFRDSpouseAge.Text = "Parent Age"
        '
        'txtHolderParentIBR
        '
        Me.txtHolderParentIBR.Enabled = False
        Me.txtHolderParentIBR.Location = New System.Drawing.Point(518, 194)
        Me.txtHolderParentIBR.MaxLength = 9
        Me.txtHolderParentIBR.Name = "txtHolderParentIBR"
        Me.txtHolderParentIBR.ReadOnly = True
        Me.txtHolderParentIBR.Size = New System.Drawing.Size(144, 20)
        Me.txtHolderParentIBR.TabIndex = 197
        Me.txtHolderParentIBR.Text = "0"
        '
        'lblHolderParentIBR
        '
        Me.lblHolderParentIBR.Location = New System.Drawing.Point(361, 194)
        Me.lblHolderParentIBR.Name = "lblHolderParentIBR"
        Me.lblHolderParentIBR.Size = New System.Drawing.Size(124, 27)
        Me.lblHolderParentIBR.TabIndex = 196
        Me.lblHolderParentIBR.Text = " Parent Critical Illness Benefit"
        '
        'txtHealthReimburse
        '
        Me.txtHealthReimburse.Enabled = False
        Me.txtHealthReimburse.Location = New System.Drawing.Point(516, 233)
        Me.txtHealthReimburse.MaxLength = 9
        Me.txtHealthReimburse.Name = "txtHealthReimburse"
        Me.txtHealthReimburse.ReadOnly = True
        Me.txtHealthReimburse.Size = New System.Drawing.Size(144, 20)
        Me.txtHealthReimburse.TabIndex = 195
        Me.txtHealthReimburse.Text = "0"
        '
        'lblHealthReimburse
        '
        Me.lblHealthReimburse.Location = New System.Drawing.Point(364, 240)
        Me.lblHealthReimburse.Name = "lblHealthReimburse"
        Me.lblHealthReimburse.Size = New System.Drawing.Size(126, 29)
        Me.lblHealthReimburse.TabIndex = 194
        Me.lblHealthReimburse.Text = "Health Reimbursement Benefit"
        '
        'cmbPODSPYear
        '
        Me.cmbPODSPYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPYear.Location = New System.Drawing.Point(252, 242)
        Me.cmbPODSPYear.Name = "cmbPODSPYear"
        Me.cmbPODSPYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODSPYear.TabIndex = 193
        '
        'cmbPODSPMonth
        '
        Me.cmbPODSPMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODSPMonth.Location = New System.Drawing.Point(208, 242)
        Me.cmbPODSPMonth.Name = "cmbPODSPMonth"
        Me.cmbPODSPMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODSPMonth.TabIndex = 192
        '
        'cmbPODSPDay
        '
        Me.cmbPODSPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODSPDay.Location = New System.Drawing.Point(160, 242)
        Me.cmbPODSPDay.Name = "cmbPODSPDay"
        Me.cmbPODSPDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODSPDay.TabIndex = 191
        '
        'lblPODParentDateofBirth
        '
        Me.lblPODParentDateofBirth.Location = New System.Drawing.Point(2, 244)
        Me.lblPODParentDateofBirth.Name = "lblPODParentDateofBirth"
        Me.lblPODParentDateofBirth.Size = New System.Drawing.Size(160, 24)
        Me.lblPODParentDateofBirth.TabIndex = 190
        Me.lblPODParentDateofBirth.Text = "Parent Date of Birth"
        '
        'txtStEduCess
        '
        Me.txtStEduCess.BackColor = System.Drawing.SystemColors.Window
        Me.txtStEduCess.Enabled = False
        Me.txtStEduCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStEduCess.Location = New System.Drawing.Point(656, 371)
        Me.txtStEduCess.MaxLength = 2
        Me.txtStEduCess.Name = "txtStEduCess"
        Me.txtStEduCess.ReadOnly = True
        Me.txtStEduCess.Size = New System.Drawing.Size(70, 20)
        Me.txtStEduCess.TabIndex = 189
        Me.txtStEduCess.Text = "0"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(509, 371)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 20)
        Me.Label2.TabIndex = 188
        Me.Label2.Text = "ST and " & Product.labelCess & " Arrears"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPPo
        '
        Me.txtPPo.Location = New System.Drawing.Point(161, 74)
        Me.txtPPo.Name = "txtPPo"
        Me.txtPPo.ReadOnly = True
        Me.txtPPo.Size = New System.Drawing.Size(120, 20)
        Me.txtPPo.TabIndex = 187
        Me.txtPPo.TabStop = False
        Me.txtPPo.Text = "Single "
        '
        'txtModalPremium
        '
        Me.txtModalPremium.BackColor = System.Drawing.SystemColors.Control
        Me.txtModalPremium.Enabled = False
        Me.txtModalPremium.Location = New System.Drawing.Point(517, 61)
        Me.txtModalPremium.MaxLength = 9
        Me.txtModalPremium.Name = "txtModalPremium"
        Me.txtModalPremium.Size = New System.Drawing.Size(146, 20)
        Me.txtModalPremium.TabIndex = 140
        Me.txtModalPremium.Text = "0"
        '
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(118, 394)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCYear.TabIndex = 139
        Me.cmbPODPCYear.Visible = False
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(74, 394)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODPCMonth.TabIndex = 138
        Me.cmbPODPCMonth.Visible = False
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODPCDay.Location = New System.Drawing.Point(26, 394)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODPCDay.TabIndex = 137
        Me.cmbPODPCDay.Visible = False
        '
        'lblPODPolicyDate
        '
        Me.lblPODPolicyDate.Location = New System.Drawing.Point(14, 417)
        Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
        Me.lblPODPolicyDate.Size = New System.Drawing.Size(148, 16)
        Me.lblPODPolicyDate.TabIndex = 136
        Me.lblPODPolicyDate.Text = "Policy Commencement Date"
        Me.lblPODPolicyDate.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(2, 210)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 18)
        Me.Label6.TabIndex = 135
        Me.Label6.Text = "Term"
        '
        'lblLoan
        '
        Me.lblLoan.Location = New System.Drawing.Point(2, 76)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(138, 20)
        Me.lblLoan.TabIndex = 134
        Me.lblLoan.Text = "Premium Frequency"
        '
        'txtHolderIBR
        '
        Me.txtHolderIBR.Enabled = False
        Me.txtHolderIBR.Location = New System.Drawing.Point(516, 155)
        Me.txtHolderIBR.MaxLength = 9
        Me.txtHolderIBR.Name = "txtHolderIBR"
        Me.txtHolderIBR.ReadOnly = True
        Me.txtHolderIBR.Size = New System.Drawing.Size(144, 20)
        Me.txtHolderIBR.TabIndex = 132
        Me.txtHolderIBR.Text = "0"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(596, 566)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 130
        Me.ChkPan.Text = "PAN"
        Me.ChkPan.UseVisualStyleBackColor = False
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(596, 582)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 131
        Me.chkFrm60.Text = "FORM60/61"
        Me.chkFrm60.UseVisualStyleBackColor = False
        '
        'cmbCoverageOption
        '
        Me.cmbCoverageOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCoverageOption.Items.AddRange(New Object() {"Option I", "Option II"})
        Me.cmbCoverageOption.Location = New System.Drawing.Point(160, 162)
        Me.cmbCoverageOption.Name = "cmbCoverageOption"
        Me.cmbCoverageOption.Size = New System.Drawing.Size(146, 21)
        Me.cmbCoverageOption.TabIndex = 129
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(519, 273)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(148, 21)
        Me.cmbSalesChannel.TabIndex = 126
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(361, 277)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(146, 20)
        Me.Label10.TabIndex = 125
        Me.Label10.Text = "Sales Channel"
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotFirstPrem.Enabled = False
        Me.txtTotFirstPrem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(656, 393)
        Me.txtTotFirstPrem.MaxLength = 2
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(70, 20)
        Me.txtTotFirstPrem.TabIndex = 124
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.BackColor = System.Drawing.SystemColors.Window
        Me.txtServiceTax.Enabled = False
        Me.txtServiceTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServiceTax.Location = New System.Drawing.Point(656, 326)
        Me.txtServiceTax.MaxLength = 2
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.ReadOnly = True
        Me.txtServiceTax.Size = New System.Drawing.Size(70, 20)
        Me.txtServiceTax.TabIndex = 120
        Me.txtServiceTax.Text = "0"
        '
        'txtEduCess
        '
        Me.txtEduCess.BackColor = System.Drawing.SystemColors.Window
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEduCess.Location = New System.Drawing.Point(656, 348)
        Me.txtEduCess.MaxLength = 2
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.ReadOnly = True
        Me.txtEduCess.Size = New System.Drawing.Size(70, 20)
        Me.txtEduCess.TabIndex = 119
        Me.txtEduCess.Text = "0"
        '
        'txtPremInst
        '
        Me.txtPremInst.BackColor = System.Drawing.SystemColors.Window
        Me.txtPremInst.Enabled = False
        Me.txtPremInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPremInst.Location = New System.Drawing.Point(656, 304)
        Me.txtPremInst.MaxLength = 2
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(70, 20)
        Me.txtPremInst.TabIndex = 118
        Me.txtPremInst.Text = "0"
        '
        'txtHPPremInst
        '
        Me.txtHPPremInst.BackColor = System.Drawing.SystemColors.Window
        Me.txtHPPremInst.Enabled = False
        Me.txtHPPremInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHPPremInst.Location = New System.Drawing.Point(128, 395)
        Me.txtHPPremInst.MaxLength = 2
        Me.txtHPPremInst.Name = "txtHPPremInst"
        Me.txtHPPremInst.ReadOnly = True
        Me.txtHPPremInst.Size = New System.Drawing.Size(3, 20)
        Me.txtHPPremInst.TabIndex = 113
        Me.txtHPPremInst.Text = "0"
        Me.txtHPPremInst.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(464, 313)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(3, 30)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "Premium Installment"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(516, 393)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 105
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(516, 348)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(516, 326)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(516, 304)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 100
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(4, 351)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(126, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(161, 349)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(490, 538)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(330, 538)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 16)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(228, 538)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 50
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(96, 538)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 28)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 512)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        Me.chkLAEBIProofProvided.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(11, 538)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 22)
        Me.btnDelete.TabIndex = 56
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 512)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 512)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 21)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 512)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(76, 20)
        Me.txtLAMICRCode.TabIndex = 46
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(540, 512)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.txtLAPinCode.TabIndex = 48
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(550, 486)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(204, 21)
        Me.cmbLAIdentityProof.TabIndex = 42
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(304, 486)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(116, 486)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(66, 20)
        Me.txtLAApplicationNo.TabIndex = 38
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 548)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        Me.chkLANomProposerAppointee.UseVisualStyleBackColor = False
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 532)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        Me.chkLAHtWt.UseVisualStyleBackColor = False
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(244, 512)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(486, 512)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(54, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(480, 486)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(188, 486)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 486)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 37
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(4, 450)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 144)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/FS" & _
            "Cs/UMs)"
        '
        'lblFRDinfo4
        '
        Me.lblFRDinfo4.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo4.Location = New System.Drawing.Point(210, 231)
        Me.lblFRDinfo4.Name = "lblFRDinfo4"
        Me.lblFRDinfo4.Size = New System.Drawing.Size(3, 30)
        Me.lblFRDinfo4.TabIndex = 17
        Me.lblFRDinfo4.Text = "Coverage Till Age"
        Me.lblFRDinfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFRDinfo4.Visible = False
        '
        'txtFRDRiderCoverageAge1
        '
        Me.txtFRDRiderCoverageAge1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge1.Location = New System.Drawing.Point(62, 395)
        Me.txtFRDRiderCoverageAge1.MaxLength = 2
        Me.txtFRDRiderCoverageAge1.Name = "txtFRDRiderCoverageAge1"
        Me.txtFRDRiderCoverageAge1.ReadOnly = True
        Me.txtFRDRiderCoverageAge1.Size = New System.Drawing.Size(3, 20)
        Me.txtFRDRiderCoverageAge1.TabIndex = 21
        Me.txtFRDRiderCoverageAge1.TabStop = False
        Me.txtFRDRiderCoverageAge1.Text = "0"
        Me.txtFRDRiderCoverageAge1.Visible = False
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.Checked = True
        Me.chkFRDRider1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFRDRider1.Enabled = False
        Me.chkFRDRider1.Location = New System.Drawing.Point(-164, 332)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(3, 20)
        Me.chkFRDRider1.TabIndex = 18
        Me.chkFRDRider1.Text = "HomeProtect"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(144, 235)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(3, 30)
        Me.lblFRDinfo3.TabIndex = 16
        Me.lblFRDinfo3.Text = "Coverage Term"
        Me.lblFRDinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFRDinfo3.Visible = False
        '
        'txtFRDRiderCoverageTerm1
        '
        Me.txtFRDRiderCoverageTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm1.Location = New System.Drawing.Point(138, 394)
        Me.txtFRDRiderCoverageTerm1.MaxLength = 2
        Me.txtFRDRiderCoverageTerm1.Name = "txtFRDRiderCoverageTerm1"
        Me.txtFRDRiderCoverageTerm1.ReadOnly = True
        Me.txtFRDRiderCoverageTerm1.Size = New System.Drawing.Size(3, 20)
        Me.txtFRDRiderCoverageTerm1.TabIndex = 20
        Me.txtFRDRiderCoverageTerm1.TabStop = False
        Me.txtFRDRiderCoverageTerm1.Text = "0"
        Me.txtFRDRiderCoverageTerm1.Visible = False
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(50, 235)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(3, 30)
        Me.lblFRDinfo2.TabIndex = 15
        Me.lblFRDinfo2.Text = "Sum Assured"
        Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFRDinfo2.Visible = False
        '
        'txtFRDRiderSumAssured1
        '
        Me.txtFRDRiderSumAssured1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured1.Location = New System.Drawing.Point(44, 394)
        Me.txtFRDRiderSumAssured1.MaxLength = 8
        Me.txtFRDRiderSumAssured1.Name = "txtFRDRiderSumAssured1"
        Me.txtFRDRiderSumAssured1.ReadOnly = True
        Me.txtFRDRiderSumAssured1.Size = New System.Drawing.Size(3, 20)
        Me.txtFRDRiderSumAssured1.TabIndex = 19
        Me.txtFRDRiderSumAssured1.TabStop = False
        Me.txtFRDRiderSumAssured1.Text = "0"
        Me.txtFRDRiderSumAssured1.Visible = False
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(-164, 300)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(3, 30)
        Me.lblFRDinfo1.TabIndex = 14
        Me.lblFRDinfo1.Text = "Fund Allocation"
        Me.lblFRDinfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Location = New System.Drawing.Point(406, 33)
        Me.txtPODSumAssured.MaxLength = 9
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(146, 20)
        Me.txtPODSumAssured.TabIndex = 7
        Me.txtPODSumAssured.Visible = False
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(243, 34)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(132, 20)
        Me.lblPODSumAssured.TabIndex = 6
        Me.lblPODSumAssured.Text = "Sum Assured"
        Me.lblPODSumAssured.Visible = False
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Items.AddRange(New Object() {"5", "10"})
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(160, 206)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODTermofIllustration.TabIndex = 13
        '
        'lblHolderIBR
        '
        Me.lblHolderIBR.Location = New System.Drawing.Point(361, 143)
        Me.lblHolderIBR.Name = "lblHolderIBR"
        Me.lblHolderIBR.Size = New System.Drawing.Size(136, 39)
        Me.lblHolderIBR.TabIndex = 12
        Me.lblHolderIBR.Text = " Policy holder's Critical   Illness Benefit"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(361, 418)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 35
        Me.btnGenerateEBI.Text = "Generate EBI"
        Me.btnGenerateEBI.UseVisualStyleBackColor = False
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(184, 418)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 34
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        Me.btnGenerateQPE.UseVisualStyleBackColor = False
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
        Me.lblInfo.Location = New System.Drawing.Point(462, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(290, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix Health Protector (T42)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(3, 116)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(138, 20)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Premium Payment Option"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(361, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(138, 20)
        Me.Label13.TabIndex = 127
        Me.Label13.Text = "Annual Premium"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(359, 67)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(138, 20)
        Me.Label14.TabIndex = 127
        Me.Label14.Text = "Modal Premium"
        '
        'txtAnnualPremium
        '
        Me.txtAnnualPremium.BackColor = System.Drawing.SystemColors.Control
        Me.txtAnnualPremium.Enabled = False
        Me.txtAnnualPremium.Location = New System.Drawing.Point(519, 105)
        Me.txtAnnualPremium.MaxLength = 9
        Me.txtAnnualPremium.Name = "txtAnnualPremium"
        Me.txtAnnualPremium.Size = New System.Drawing.Size(146, 20)
        Me.txtAnnualPremium.TabIndex = 7
        Me.txtAnnualPremium.Text = "0"
        '
        'cmbPremFreq
        '
        Me.cmbPremFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPremFreq.Items.AddRange(New Object() {"Yearly"})
        Me.cmbPremFreq.Location = New System.Drawing.Point(160, 74)
        Me.cmbPremFreq.Name = "cmbPremFreq"
        Me.cmbPremFreq.Size = New System.Drawing.Size(148, 21)
        Me.cmbPremFreq.TabIndex = 13
        '
        'cmbPayOption
        '
        Me.cmbPayOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPayOption.Items.AddRange(New Object() {"Regular Pay"})
        Me.cmbPayOption.Location = New System.Drawing.Point(160, 117)
        Me.cmbPayOption.Name = "cmbPayOption"
        Me.cmbPayOption.Size = New System.Drawing.Size(148, 21)
        Me.cmbPayOption.TabIndex = 130
        '
        'lblDeathBenefit
        '
        Me.lblDeathBenefit.Location = New System.Drawing.Point(4, 166)
        Me.lblDeathBenefit.Name = "lblDeathBenefit"
        Me.lblDeathBenefit.Size = New System.Drawing.Size(138, 20)
        Me.lblDeathBenefit.TabIndex = 129
        Me.lblDeathBenefit.Text = "Option"
        '
        'iCareII
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPCC)
        Me.Name = "iCareII"
        Me.Size = New System.Drawing.Size(764, 600)
        Me.GPCC.ResumeLayout(False)
        Me.GPCC.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
