Partial Public Class ImmediateAnnuity
    Inherits Product

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPIA = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GrpOption = New System.Windows.Forms.GroupBox
        Me.RdAnnuity = New System.Windows.Forms.RadioButton
        Me.rdoPurchase = New System.Windows.Forms.RadioButton
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.txtPODAnnuityAmount = New System.Windows.Forms.TextBox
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
        Me.txtPODCurrentAge = New System.Windows.Forms.TextBox
        Me.txtPODSpouseAge = New System.Windows.Forms.TextBox
        Me.cmbPODSPYear = New System.Windows.Forms.ComboBox
        Me.cmbPODSPMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODSPDay = New System.Windows.Forms.ComboBox
        Me.lblFRDAnnuityAmount = New System.Windows.Forms.Label
        Me.lblFRDCurrentAge = New System.Windows.Forms.Label
        Me.lblFRDSpouseAge = New System.Windows.Forms.Label
        Me.cmbFRDAnnuityLifeGuarented = New System.Windows.Forms.ComboBox
        Me.optFRDAnnuityLifeGuarented = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityJointWoRPP = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityJointWRPP = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityLifeWRPP = New System.Windows.Forms.RadioButton
        Me.optFRDAnnuityLifeWoRPP = New System.Windows.Forms.RadioButton
        Me.lblFRDinfo5 = New System.Windows.Forms.Label
        Me.lblPODSpouseDataofBirth = New System.Windows.Forms.Label
        Me.cmbPODPeriodicity = New System.Windows.Forms.ComboBox
        Me.lblPODPurchasePrice = New System.Windows.Forms.Label
        Me.lblPODPeriodicity = New System.Windows.Forms.Label
        Me.txtPODPurchasePrice = New System.Windows.Forms.TextBox
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblServiceTax = New System.Windows.Forms.Label
        Me.lblEduCess = New System.Windows.Forms.Label
        Me.lblTotalAmount = New System.Windows.Forms.Label
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtTotalAmount = New System.Windows.Forms.TextBox
        Me.GPIA.SuspendLayout()
        Me.GrpOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPIA
        '
        Me.GPIA.BackColor = System.Drawing.Color.White
        Me.GPIA.Controls.Add(Me.Label1)
        Me.GPIA.Controls.Add(Me.GrpOption)
        Me.GPIA.Controls.Add(Me.ChkNRI)
        Me.GPIA.Controls.Add(Me.ChkPan)
        Me.GPIA.Controls.Add(Me.chkFrm60)
        Me.GPIA.Controls.Add(Me.txtPODAnnuityAmount)
        Me.GPIA.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPIA.Controls.Add(Me.lblPayModefpd)
        Me.GPIA.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPIA.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPIA.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPIA.Controls.Add(Me.btnDelete)
        Me.GPIA.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPIA.Controls.Add(Me.lblLAIncomeProof)
        Me.GPIA.Controls.Add(Me.txtLAMICRCode)
        Me.GPIA.Controls.Add(Me.txtLAPinCode)
        Me.GPIA.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPIA.Controls.Add(Me.cmbLAAddressProof)
        Me.GPIA.Controls.Add(Me.txtLAApplicationNo)
        Me.GPIA.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPIA.Controls.Add(Me.chkLAHtWt)
        Me.GPIA.Controls.Add(Me.lblLAMICRCode)
        Me.GPIA.Controls.Add(Me.lblLAPinCode)
        Me.GPIA.Controls.Add(Me.lblLAIdentityProof)
        Me.GPIA.Controls.Add(Me.lblLAAddressProof)
        Me.GPIA.Controls.Add(Me.lblLAApplicationNo)
        Me.GPIA.Controls.Add(Me.lblLAMain)
        Me.GPIA.Controls.Add(Me.txtPODCurrentAge)
        Me.GPIA.Controls.Add(Me.txtPODSpouseAge)
        Me.GPIA.Controls.Add(Me.cmbPODSPYear)
        Me.GPIA.Controls.Add(Me.cmbPODSPMonth)
        Me.GPIA.Controls.Add(Me.cmbPODSPDay)
        Me.GPIA.Controls.Add(Me.lblFRDAnnuityAmount)
        Me.GPIA.Controls.Add(Me.lblFRDCurrentAge)
        Me.GPIA.Controls.Add(Me.lblFRDSpouseAge)
        Me.GPIA.Controls.Add(Me.cmbFRDAnnuityLifeGuarented)
        Me.GPIA.Controls.Add(Me.optFRDAnnuityLifeGuarented)
        Me.GPIA.Controls.Add(Me.optFRDAnnuityJointWoRPP)
        Me.GPIA.Controls.Add(Me.optFRDAnnuityJointWRPP)
        Me.GPIA.Controls.Add(Me.optFRDAnnuityLifeWRPP)
        Me.GPIA.Controls.Add(Me.optFRDAnnuityLifeWoRPP)
        Me.GPIA.Controls.Add(Me.lblFRDinfo5)
        Me.GPIA.Controls.Add(Me.lblPODSpouseDataofBirth)
        Me.GPIA.Controls.Add(Me.cmbPODPeriodicity)
        Me.GPIA.Controls.Add(Me.lblPODPurchasePrice)
        Me.GPIA.Controls.Add(Me.lblPODPeriodicity)
        Me.GPIA.Controls.Add(Me.txtPODPurchasePrice)
        Me.GPIA.Controls.Add(Me.btnGenerateEBI)
        Me.GPIA.Controls.Add(Me.btnGenerateQPE)
        Me.GPIA.Controls.Add(Me.lblPODInfoMain)
        Me.GPIA.Controls.Add(Me.lblInfo)
        Me.GPIA.Controls.Add(Me.lblServiceTax)
        Me.GPIA.Controls.Add(Me.lblEduCess)
        Me.GPIA.Controls.Add(Me.lblTotalAmount)
        Me.GPIA.Controls.Add(Me.txtServiceTax)
        Me.GPIA.Controls.Add(Me.txtEduCess)
        Me.GPIA.Controls.Add(Me.txtTotalAmount)
        Me.GPIA.Location = New System.Drawing.Point(6, -4)
        Me.GPIA.Name = "GPIA"
        Me.GPIA.Size = New System.Drawing.Size(764, 488)
        Me.GPIA.TabIndex = 0
        Me.GPIA.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(624, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Years"
        '
        'GrpOption
        '
        Me.GrpOption.Controls.Add(Me.RdAnnuity)
        Me.GrpOption.Controls.Add(Me.rdoPurchase)
        Me.GrpOption.Location = New System.Drawing.Point(18, 66)
        Me.GrpOption.Name = "GrpOption"
        Me.GrpOption.Size = New System.Drawing.Size(342, 48)
        Me.GrpOption.TabIndex = 48
        Me.GrpOption.TabStop = False
        Me.GrpOption.Text = "Option"
        '
        'RdAnnuity
        '
        Me.RdAnnuity.Location = New System.Drawing.Point(182, 20)
        Me.RdAnnuity.Name = "RdAnnuity"
        Me.RdAnnuity.Size = New System.Drawing.Size(150, 16)
        Me.RdAnnuity.TabIndex = 14
        Me.RdAnnuity.Text = "Calculate Purchase Price"
        '
        'rdoPurchase
        '
        Me.rdoPurchase.Checked = True
        Me.rdoPurchase.Location = New System.Drawing.Point(8, 20)
        Me.rdoPurchase.Name = "rdoPurchase"
        Me.rdoPurchase.Size = New System.Drawing.Size(168, 16)
        Me.rdoPurchase.TabIndex = 13
        Me.rdoPurchase.TabStop = True
        Me.rdoPurchase.Text = "Calculate Annuity Amount"
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(586, 466)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(166, 15)
        Me.ChkNRI.TabIndex = 47
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        Me.ChkNRI.UseVisualStyleBackColor = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(372, 466)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 45
        Me.ChkPan.Text = "PAN"
        Me.ChkPan.UseVisualStyleBackColor = False
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(476, 466)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(94, 15)
        Me.chkFrm60.TabIndex = 46
        Me.chkFrm60.Text = "FORM60/61"
        Me.chkFrm60.UseVisualStyleBackColor = False
        '
        'txtPODAnnuityAmount
        '
        Me.txtPODAnnuityAmount.Location = New System.Drawing.Point(182, 158)
        Me.txtPODAnnuityAmount.Name = "txtPODAnnuityAmount"
        Me.txtPODAnnuityAmount.ReadOnly = True
        Me.txtPODAnnuityAmount.Size = New System.Drawing.Size(148, 20)
        Me.txtPODAnnuityAmount.TabIndex = 22
        Me.txtPODAnnuityAmount.TabStop = False
        Me.txtPODAnnuityAmount.Text = "0"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(494, 436)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 41
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 440)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 40
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 436)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 39
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(86, 432)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 38
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 408)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 42
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        Me.chkLAEBIProofProvided.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(6, 438)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(70, 22)
        Me.btnDelete.TabIndex = 45
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 408)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(158, 21)
        Me.cmbLAIncomeProof.TabIndex = 33
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 408)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 21)
        Me.lblLAIncomeProof.TabIndex = 32
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 412)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 35
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(546, 412)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 37
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(534, 386)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(222, 21)
        Me.cmbLAIdentityProof.TabIndex = 31
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 386)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 29
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(110, 386)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 27
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 440)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 44
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        Me.chkLANomProposerAppointee.UseVisualStyleBackColor = False
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 424)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 43
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        Me.chkLAHtWt.UseVisualStyleBackColor = False
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 412)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 34
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(492, 412)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 36
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(462, 390)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 30
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(180, 390)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 28
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 386)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 21)
        Me.lblLAApplicationNo.TabIndex = 26
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 364)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 118)
        Me.lblLAMain.TabIndex = 25
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'txtPODCurrentAge
        '
        Me.txtPODCurrentAge.Location = New System.Drawing.Point(592, 193)
        Me.txtPODCurrentAge.Name = "txtPODCurrentAge"
        Me.txtPODCurrentAge.ReadOnly = True
        Me.txtPODCurrentAge.Size = New System.Drawing.Size(102, 20)
        Me.txtPODCurrentAge.TabIndex = 20
        Me.txtPODCurrentAge.TabStop = False
        Me.txtPODCurrentAge.Text = "0"
        '
        'txtPODSpouseAge
        '
        Me.txtPODSpouseAge.Location = New System.Drawing.Point(592, 171)
        Me.txtPODSpouseAge.Name = "txtPODSpouseAge"
        Me.txtPODSpouseAge.ReadOnly = True
        Me.txtPODSpouseAge.Size = New System.Drawing.Size(102, 20)
        Me.txtPODSpouseAge.TabIndex = 18
        Me.txtPODSpouseAge.TabStop = False
        Me.txtPODSpouseAge.Text = "0"
        '
        'cmbPODSPYear
        '
        Me.cmbPODSPYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPYear.Location = New System.Drawing.Point(274, 222)
        Me.cmbPODSPYear.Name = "cmbPODSPYear"
        Me.cmbPODSPYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODSPYear.TabIndex = 9
        '
        'cmbPODSPMonth
        '
        Me.cmbPODSPMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODSPMonth.Location = New System.Drawing.Point(230, 222)
        Me.cmbPODSPMonth.Name = "cmbPODSPMonth"
        Me.cmbPODSPMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODSPMonth.TabIndex = 8
        '
        'cmbPODSPDay
        '
        Me.cmbPODSPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODSPDay.Location = New System.Drawing.Point(182, 222)
        Me.cmbPODSPDay.Name = "cmbPODSPDay"
        Me.cmbPODSPDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODSPDay.TabIndex = 7
        '
        'lblFRDAnnuityAmount
        '
        Me.lblFRDAnnuityAmount.BackColor = System.Drawing.Color.White
        Me.lblFRDAnnuityAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDAnnuityAmount.Location = New System.Drawing.Point(10, 158)
        Me.lblFRDAnnuityAmount.Name = "lblFRDAnnuityAmount"
        Me.lblFRDAnnuityAmount.Size = New System.Drawing.Size(150, 20)
        Me.lblFRDAnnuityAmount.TabIndex = 21
        Me.lblFRDAnnuityAmount.Text = "Annuity Amount"
        '
        'lblFRDCurrentAge
        '
        Me.lblFRDCurrentAge.BackColor = System.Drawing.Color.White
        Me.lblFRDCurrentAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDCurrentAge.Location = New System.Drawing.Point(378, 193)
        Me.lblFRDCurrentAge.Name = "lblFRDCurrentAge"
        Me.lblFRDCurrentAge.Size = New System.Drawing.Size(208, 20)
        Me.lblFRDCurrentAge.TabIndex = 19
        Me.lblFRDCurrentAge.Text = "Current Age"
        '
        'lblFRDSpouseAge
        '
        Me.lblFRDSpouseAge.BackColor = System.Drawing.Color.White
        Me.lblFRDSpouseAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDSpouseAge.Location = New System.Drawing.Point(378, 171)
        Me.lblFRDSpouseAge.Name = "lblFRDSpouseAge"
        Me.lblFRDSpouseAge.Size = New System.Drawing.Size(208, 20)
        Me.lblFRDSpouseAge.TabIndex = 17
        Me.lblFRDSpouseAge.Text = "Spouse Age"
        '
        'cmbFRDAnnuityLifeGuarented
        '
        Me.cmbFRDAnnuityLifeGuarented.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFRDAnnuityLifeGuarented.Enabled = False
        Me.cmbFRDAnnuityLifeGuarented.Items.AddRange(New Object() {"5", "10", "15"})
        Me.cmbFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(550, 144)
        Me.cmbFRDAnnuityLifeGuarented.Name = "cmbFRDAnnuityLifeGuarented"
        Me.cmbFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(64, 21)
        Me.cmbFRDAnnuityLifeGuarented.TabIndex = 16
        '
        'optFRDAnnuityLifeGuarented
        '
        Me.optFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(378, 144)
        Me.optFRDAnnuityLifeGuarented.Name = "optFRDAnnuityLifeGuarented"
        Me.optFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(174, 18)
        Me.optFRDAnnuityLifeGuarented.TabIndex = 15
        Me.optFRDAnnuityLifeGuarented.Text = "Life Annuity Guaranteed for "
        '
        'optFRDAnnuityJointWoRPP
        '
        Me.optFRDAnnuityJointWoRPP.Location = New System.Drawing.Point(378, 126)
        Me.optFRDAnnuityJointWoRPP.Name = "optFRDAnnuityJointWoRPP"
        Me.optFRDAnnuityJointWoRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityJointWoRPP.TabIndex = 14
        Me.optFRDAnnuityJointWoRPP.Text = "Joint Life, Last Survivor without Return of Purchase Price"
        '
        'optFRDAnnuityJointWRPP
        '
        Me.optFRDAnnuityJointWRPP.Location = New System.Drawing.Point(378, 108)
        Me.optFRDAnnuityJointWRPP.Name = "optFRDAnnuityJointWRPP"
        Me.optFRDAnnuityJointWRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityJointWRPP.TabIndex = 13
        Me.optFRDAnnuityJointWRPP.Text = "Joint Life, Last Survivor with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWRPP
        '
        Me.optFRDAnnuityLifeWRPP.Location = New System.Drawing.Point(378, 90)
        Me.optFRDAnnuityLifeWRPP.Name = "optFRDAnnuityLifeWRPP"
        Me.optFRDAnnuityLifeWRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityLifeWRPP.TabIndex = 12
        Me.optFRDAnnuityLifeWRPP.Text = "Life Annuity with Return of Purchase Price"
        '
        'optFRDAnnuityLifeWoRPP
        '
        Me.optFRDAnnuityLifeWoRPP.Checked = True
        Me.optFRDAnnuityLifeWoRPP.Location = New System.Drawing.Point(378, 72)
        Me.optFRDAnnuityLifeWoRPP.Name = "optFRDAnnuityLifeWoRPP"
        Me.optFRDAnnuityLifeWoRPP.Size = New System.Drawing.Size(314, 16)
        Me.optFRDAnnuityLifeWoRPP.TabIndex = 11
        Me.optFRDAnnuityLifeWoRPP.TabStop = True
        Me.optFRDAnnuityLifeWoRPP.Text = "Life Annuity without Return of Purchase Price"
        '
        'lblFRDinfo5
        '
        Me.lblFRDinfo5.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo5.Location = New System.Drawing.Point(378, 52)
        Me.lblFRDinfo5.Name = "lblFRDinfo5"
        Me.lblFRDinfo5.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo5.TabIndex = 10
        Me.lblFRDinfo5.Text = "Annuity"
        '
        'lblPODSpouseDataofBirth
        '
        Me.lblPODSpouseDataofBirth.Location = New System.Drawing.Point(10, 220)
        Me.lblPODSpouseDataofBirth.Name = "lblPODSpouseDataofBirth"
        Me.lblPODSpouseDataofBirth.Size = New System.Drawing.Size(166, 24)
        Me.lblPODSpouseDataofBirth.TabIndex = 6
        Me.lblPODSpouseDataofBirth.Text = "Spouse Date of Birth"
        '
        'cmbPODPeriodicity
        '
        Me.cmbPODPeriodicity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPeriodicity.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Quarterly", "Monthly"})
        Me.cmbPODPeriodicity.Location = New System.Drawing.Point(182, 188)
        Me.cmbPODPeriodicity.Name = "cmbPODPeriodicity"
        Me.cmbPODPeriodicity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODPeriodicity.TabIndex = 5
        '
        'lblPODPurchasePrice
        '
        Me.lblPODPurchasePrice.Location = New System.Drawing.Point(10, 130)
        Me.lblPODPurchasePrice.Name = "lblPODPurchasePrice"
        Me.lblPODPurchasePrice.Size = New System.Drawing.Size(166, 20)
        Me.lblPODPurchasePrice.TabIndex = 2
        Me.lblPODPurchasePrice.Text = "Purchase Price"
        '
        'lblPODPeriodicity
        '
        Me.lblPODPeriodicity.Location = New System.Drawing.Point(10, 188)
        Me.lblPODPeriodicity.Name = "lblPODPeriodicity"
        Me.lblPODPeriodicity.Size = New System.Drawing.Size(166, 22)
        Me.lblPODPeriodicity.TabIndex = 4
        Me.lblPODPeriodicity.Text = "Periodicity"
        '
        'txtPODPurchasePrice
        '
        Me.txtPODPurchasePrice.Location = New System.Drawing.Point(182, 130)
        Me.txtPODPurchasePrice.MaxLength = 9
        Me.txtPODPurchasePrice.Name = "txtPODPurchasePrice"
        Me.txtPODPurchasePrice.Size = New System.Drawing.Size(148, 20)
        Me.txtPODPurchasePrice.TabIndex = 3
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(354, 334)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 24
        Me.btnGenerateEBI.Text = "Generate EBI"
        Me.btnGenerateEBI.UseVisualStyleBackColor = False
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(196, 334)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 23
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
        Me.lblInfo.Location = New System.Drawing.Point(6, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(752, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix Immediate Annuity (I05)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblServiceTax
        '
        Me.lblServiceTax.BackColor = System.Drawing.Color.White
        Me.lblServiceTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceTax.Location = New System.Drawing.Point(10, 250)
        Me.lblServiceTax.Name = "lblServiceTax"
        Me.lblServiceTax.Size = New System.Drawing.Size(160, 20)
        Me.lblServiceTax.TabIndex = 17
        Me.lblServiceTax.Text = "Service Tax"
        '
        'lblEduCess
        '
        Me.lblEduCess.BackColor = System.Drawing.Color.White
        Me.lblEduCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEduCess.Location = New System.Drawing.Point(10, 278)
        Me.lblEduCess.Name = "lblEduCess"
        Me.lblEduCess.Size = New System.Drawing.Size(160, 20)
        Me.lblEduCess.TabIndex = 17
        Me.lblEduCess.Text = Product.labelCess
        '
        'lblTotalAmount
        '
        Me.lblTotalAmount.BackColor = System.Drawing.Color.White
        Me.lblTotalAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalAmount.Location = New System.Drawing.Point(10, 306)
        Me.lblTotalAmount.Name = "lblTotalAmount"
        Me.lblTotalAmount.Size = New System.Drawing.Size(160, 20)
        Me.lblTotalAmount.TabIndex = 17
        Me.lblTotalAmount.Text = "Total Purchase Price"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Enabled = False
        Me.txtServiceTax.Location = New System.Drawing.Point(182, 250)
        Me.txtServiceTax.MaxLength = 8
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.Size = New System.Drawing.Size(148, 20)
        Me.txtServiceTax.TabIndex = 3
        '
        'txtEduCess
        '
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Location = New System.Drawing.Point(182, 278)
        Me.txtEduCess.MaxLength = 8
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.Size = New System.Drawing.Size(148, 20)
        Me.txtEduCess.TabIndex = 3
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.Enabled = False
        Me.txtTotalAmount.Location = New System.Drawing.Point(182, 306)
        Me.txtTotalAmount.MaxLength = 8
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(148, 20)
        Me.txtTotalAmount.TabIndex = 3
        '
        'ImmediateAnnuity
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPIA)
        Me.Name = "ImmediateAnnuity"
        Me.Size = New System.Drawing.Size(764, 492)
        Me.GPIA.ResumeLayout(False)
        Me.GPIA.PerformLayout()
        Me.GrpOption.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
