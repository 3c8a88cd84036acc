Partial Public Class CrorepatiSolution
    Inherits LAProducts.Product

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPSNP = New System.Windows.Forms.GroupBox
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.cmbPODSumAssured = New System.Windows.Forms.ComboBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox
        Me.txtSTAndEduCess = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtPremInst = New System.Windows.Forms.TextBox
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
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPSNP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNP
        '
        Me.GPSNP.BackColor = System.Drawing.Color.White
        Me.GPSNP.Controls.Add(Me.ChkNRI)
        Me.GPSNP.Controls.Add(Me.lblPODECSCity)
        Me.GPSNP.Controls.Add(Me.cmbPODECSCity)
        Me.GPSNP.Controls.Add(Me.cmbPODSumAssured)
        Me.GPSNP.Controls.Add(Me.ChkPan)
        Me.GPSNP.Controls.Add(Me.chkFrm60)
        Me.GPSNP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSNP.Controls.Add(Me.Label10)
        Me.GPSNP.Controls.Add(Me.Label8)
        Me.GPSNP.Controls.Add(Me.Label6)
        Me.GPSNP.Controls.Add(Me.Label5)
        Me.GPSNP.Controls.Add(Me.Label4)
        Me.GPSNP.Controls.Add(Me.Label3)
        Me.GPSNP.Controls.Add(Me.txtTotFirstPrem)
        Me.GPSNP.Controls.Add(Me.txtSTAndEduCess)
        Me.GPSNP.Controls.Add(Me.txtEduCess)
        Me.GPSNP.Controls.Add(Me.txtServiceTax)
        Me.GPSNP.Controls.Add(Me.txtPremInst)
        Me.GPSNP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPSNP.Controls.Add(Me.lblPayModefpd)
        Me.GPSNP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPSNP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPSNP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPSNP.Controls.Add(Me.btnDelete)
        Me.GPSNP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPSNP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPSNP.Controls.Add(Me.txtLAMICRCode)
        Me.GPSNP.Controls.Add(Me.txtLAPinCode)
        Me.GPSNP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPSNP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPSNP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPSNP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPSNP.Controls.Add(Me.chkLAHtWt)
        Me.GPSNP.Controls.Add(Me.lblLAMICRCode)
        Me.GPSNP.Controls.Add(Me.lblLAPinCode)
        Me.GPSNP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPSNP.Controls.Add(Me.lblLAAddressProof)
        Me.GPSNP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPSNP.Controls.Add(Me.lblLAMain)
        Me.GPSNP.Controls.Add(Me.lblPODSumAssured)
        Me.GPSNP.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPSNP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPSNP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNP.Controls.Add(Me.lblInfo)
        Me.GPSNP.Location = New System.Drawing.Point(-2, -4)
        Me.GPSNP.Name = "GPSNP"
        Me.GPSNP.Size = New System.Drawing.Size(764, 446)
        Me.GPSNP.TabIndex = 0
        Me.GPSNP.TabStop = False
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(314, 58)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(136, 20)
        Me.lblPODECSCity.TabIndex = 123
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(454, 58)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODECSCity.TabIndex = 124
        Me.cmbPODECSCity.Visible = False
        '
        'cmbPODSumAssured
        '
        Me.cmbPODSumAssured.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSumAssured.Items.AddRange(New Object() {"10000000"})
        Me.cmbPODSumAssured.Location = New System.Drawing.Point(160, 84)
        Me.cmbPODSumAssured.Name = "cmbPODSumAssured"
        Me.cmbPODSumAssured.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODSumAssured.TabIndex = 122
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(410, 414)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(48, 15)
        Me.ChkPan.TabIndex = 56
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(480, 414)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 57
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(160, 140)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(148, 21)
        Me.cmbSalesChannel.TabIndex = 121
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(148, 20)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "Sales Channel"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(312, 180)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(312, 156)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "ST and  " & labelCess & " Arrears"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(312, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(312, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 113
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(312, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.Enabled = False
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(454, 178)
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(92, 20)
        Me.txtTotFirstPrem.TabIndex = 110
        Me.txtTotFirstPrem.TabStop = False
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtSTAndEduCess
        '
        Me.txtSTAndEduCess.Enabled = False
        Me.txtSTAndEduCess.Location = New System.Drawing.Point(454, 154)
        Me.txtSTAndEduCess.Name = "txtSTAndEduCess"
        Me.txtSTAndEduCess.ReadOnly = True
        Me.txtSTAndEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtSTAndEduCess.TabIndex = 108
        Me.txtSTAndEduCess.TabStop = False
        Me.txtSTAndEduCess.Text = "0"
        '
        'txtEduCess
        '
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Location = New System.Drawing.Point(454, 128)
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.ReadOnly = True
        Me.txtEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtEduCess.TabIndex = 106
        Me.txtEduCess.TabStop = False
        Me.txtEduCess.Text = "0"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Enabled = False
        Me.txtServiceTax.Location = New System.Drawing.Point(454, 106)
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.ReadOnly = True
        Me.txtServiceTax.Size = New System.Drawing.Size(92, 20)
        Me.txtServiceTax.TabIndex = 105
        Me.txtServiceTax.TabStop = False
        Me.txtServiceTax.Text = "0"
        '
        'txtPremInst
        '
        Me.txtPremInst.Enabled = False
        Me.txtPremInst.Location = New System.Drawing.Point(454, 84)
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtPremInst.TabIndex = 104
        Me.txtPremInst.TabStop = False
        Me.txtPremInst.Text = "0"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(498, 378)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(326, 382)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(222, 378)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 50
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(94, 374)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(600, 352)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(10, 380)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(68, 22)
        Me.btnDelete.TabIndex = 56
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(82, 350)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(10, 352)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 354)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 46
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(548, 354)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 48
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(534, 328)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(220, 21)
        Me.cmbLAIdentityProof.TabIndex = 42
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(292, 328)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(118, 328)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 38
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(600, 384)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(600, 368)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(244, 356)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(494, 354)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(466, 328)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(182, 328)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(10, 328)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 37
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.ForeColor = System.Drawing.Color.Black
        Me.lblLAMain.Location = New System.Drawing.Point(10, 306)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 126)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(8, 84)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(148, 20)
        Me.lblPODSumAssured.TabIndex = 6
        Me.lblPODSumAssured.Text = "Maturity Benefit "
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(160, 112)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODTermofIllustration.TabIndex = 13
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Enabled = False
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(160, 56)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(6, 112)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(148, 20)
        Me.lblPODTermofIllustration.TabIndex = 12
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(10, 58)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(190, 232)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(218, 36)
        Me.btnGenerateEBI.TabIndex = 35
        Me.btnGenerateEBI.Text = "Generate EBI"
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
        Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo.Size = New System.Drawing.Size(752, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Prudential Crorepati Solution "
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(590, 414)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(168, 15)
        Me.ChkNRI.TabIndex = 125
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'CrorepatiSolution
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSNP)
        Me.Name = "CrorepatiSolution"
        Me.Size = New System.Drawing.Size(764, 452)
        Me.GPSNP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
