Partial Public Class SmartkidNewULRP
    Inherits Product

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPSKNULRP = New System.Windows.Forms.GroupBox()
        Me.txtFRDFlexiBal = New System.Windows.Forms.TextBox()
        Me.txtFRDRICH = New System.Windows.Forms.TextBox()
        Me.txtFRDMultiplier = New System.Windows.Forms.TextBox()
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label()
        Me.lblFRDRICH = New System.Windows.Forms.Label()
        Me.lblFRDMultiplier = New System.Windows.Forms.Label()
        Me.btntopup = New System.Windows.Forms.Button()
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox()
        Me.btnWithDrawal = New System.Windows.Forms.Button()
        Me.cmbPODTermOfIllustration = New System.Windows.Forms.TextBox()
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox()
        Me.lblPayModefpd = New System.Windows.Forms.Label()
        Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox()
        Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label()
        Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox()
        Me.lblLAIncomeProof = New System.Windows.Forms.Label()
        Me.txtLAMICRCode = New System.Windows.Forms.TextBox()
        Me.txtLAPinCode = New System.Windows.Forms.TextBox()
        Me.cmbLAIdentityProof = New System.Windows.Forms.ComboBox()
        Me.cmbLAAddressProof = New System.Windows.Forms.ComboBox()
        Me.txtLAApplicationNo = New System.Windows.Forms.TextBox()
        Me.chkLANomProposerAppointee = New System.Windows.Forms.CheckBox()
        Me.chkLAHtWt = New System.Windows.Forms.CheckBox()
        Me.lblLAMICRCode = New System.Windows.Forms.Label()
        Me.lblLAPinCode = New System.Windows.Forms.Label()
        Me.lblLAIdentityProof = New System.Windows.Forms.Label()
        Me.lblLAAddressProof = New System.Windows.Forms.Label()
        Me.lblLAApplicationNo = New System.Windows.Forms.Label()
        Me.lblLAMain = New System.Windows.Forms.Label()
        Me.txtPODAgeofChildMaturity = New System.Windows.Forms.TextBox()
        Me.lblPODAgeofChildMaturity = New System.Windows.Forms.Label()
        Me.txtPODAgeofChildEntry = New System.Windows.Forms.TextBox()
        Me.lblPODAgeofChildEntry = New System.Windows.Forms.Label()
        Me.txtFRDRiderTerm3 = New System.Windows.Forms.TextBox()
        Me.txtFRDRiderTerm2 = New System.Windows.Forms.TextBox()
        Me.txtFRDRiderTerm1 = New System.Windows.Forms.TextBox()
        Me.txtFRDRiderSA3 = New System.Windows.Forms.TextBox()
        Me.txtFRDRiderSA2 = New System.Windows.Forms.TextBox()
        Me.txtFRDRiderSA1 = New System.Windows.Forms.TextBox()
        Me.txtFRDPreserver = New System.Windows.Forms.TextBox()
        Me.txtFRDProtecter = New System.Windows.Forms.TextBox()
        Me.txtFRDBalance = New System.Windows.Forms.TextBox()
        Me.txtFRDGrowth = New System.Windows.Forms.TextBox()
        Me.lblFRDinfo3 = New System.Windows.Forms.Label()
        Me.lblFRDinfo2 = New System.Windows.Forms.Label()
        Me.chkFRDRider3 = New System.Windows.Forms.CheckBox()
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox()
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox()
        Me.lblFRDPreserver = New System.Windows.Forms.Label()
        Me.lblFRDProtecter = New System.Windows.Forms.Label()
        Me.lblFRDBalanced = New System.Windows.Forms.Label()
        Me.lblFRDGrowth = New System.Windows.Forms.Label()
        Me.lblFRDinfo1 = New System.Windows.Forms.Label()
        Me.lblFRDMain = New System.Windows.Forms.Label()
        Me.btnGenerateEBI = New System.Windows.Forms.Button()
        Me.btnGenerateQPE = New System.Windows.Forms.Button()
        Me.txtPODTotalFirstPremium = New System.Windows.Forms.TextBox()
        Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label()
        Me.lblPODECSCity = New System.Windows.Forms.Label()
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox()
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox()
        Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox()
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox()
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox()
        Me.lblPODInfo = New System.Windows.Forms.Label()
        Me.lblPODSumAssured = New System.Windows.Forms.Label()
        Me.lblPODAnnualPremium = New System.Windows.Forms.Label()
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label()
        Me.lblPODModalPremium = New System.Windows.Forms.Label()
        Me.lblPODPaymentMode = New System.Windows.Forms.Label()
        Me.lblPODInfoMain = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.GPSKNULRP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSKNULRP
        '
        Me.GPSKNULRP.Controls.Add(Me.txtFRDFlexiBal)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRICH)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDMultiplier)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDFlexiBal)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDRICH)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDMultiplier)
        Me.GPSKNULRP.Controls.Add(Me.btntopup)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRGF)
        Me.GPSKNULRP.Controls.Add(Me.btnWithDrawal)
        Me.GPSKNULRP.Controls.Add(Me.cmbPODTermOfIllustration)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPSKNULRP.Controls.Add(Me.lblPayModefpd)
        Me.GPSKNULRP.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPSKNULRP.Controls.Add(Me.btnDelete)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPSKNULRP.Controls.Add(Me.lblLAIncomeProof)
        Me.GPSKNULRP.Controls.Add(Me.txtLAMICRCode)
        Me.GPSKNULRP.Controls.Add(Me.txtLAPinCode)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPSKNULRP.Controls.Add(Me.cmbLAAddressProof)
        Me.GPSKNULRP.Controls.Add(Me.txtLAApplicationNo)
        Me.GPSKNULRP.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPSKNULRP.Controls.Add(Me.chkLAHtWt)
        Me.GPSKNULRP.Controls.Add(Me.lblLAMICRCode)
        Me.GPSKNULRP.Controls.Add(Me.lblLAPinCode)
        Me.GPSKNULRP.Controls.Add(Me.lblLAIdentityProof)
        Me.GPSKNULRP.Controls.Add(Me.lblLAAddressProof)
        Me.GPSKNULRP.Controls.Add(Me.lblLAApplicationNo)
        Me.GPSKNULRP.Controls.Add(Me.lblLAMain)
        Me.GPSKNULRP.Controls.Add(Me.txtPODAgeofChildMaturity)
        Me.GPSKNULRP.Controls.Add(Me.lblPODAgeofChildMaturity)
        Me.GPSKNULRP.Controls.Add(Me.txtPODAgeofChildEntry)
        Me.GPSKNULRP.Controls.Add(Me.lblPODAgeofChildEntry)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderTerm3)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderTerm2)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderTerm1)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderSA3)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderSA2)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDRiderSA1)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDPreserver)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDProtecter)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDBalance)
        Me.GPSKNULRP.Controls.Add(Me.txtFRDGrowth)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDinfo3)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDinfo2)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRider3)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRider2)
        Me.GPSKNULRP.Controls.Add(Me.chkFRDRider1)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDPreserver)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDProtecter)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDBalanced)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDGrowth)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDinfo1)
        Me.GPSKNULRP.Controls.Add(Me.lblFRDMain)
        Me.GPSKNULRP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSKNULRP.Controls.Add(Me.btnGenerateQPE)
        Me.GPSKNULRP.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODECSCity)
        Me.GPSKNULRP.Controls.Add(Me.cmbPODECSCity)
        Me.GPSKNULRP.Controls.Add(Me.txtPODSumAssured)
        Me.GPSKNULRP.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPSKNULRP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSKNULRP.Controls.Add(Me.txtPODModalPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODInfo)
        Me.GPSKNULRP.Controls.Add(Me.lblPODSumAssured)
        Me.GPSKNULRP.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPSKNULRP.Controls.Add(Me.lblPODModalPremium)
        Me.GPSKNULRP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSKNULRP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSKNULRP.Controls.Add(Me.lblInfo)
        Me.GPSKNULRP.Location = New System.Drawing.Point(0, -5)
        Me.GPSKNULRP.Name = "GPSKNULRP"
        Me.GPSKNULRP.Size = New System.Drawing.Size(764, 489)
        Me.GPSKNULRP.TabIndex = 0
        Me.GPSKNULRP.TabStop = False
        '
        'txtFRDFlexiBal
        '
        Me.txtFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDFlexiBal.Location = New System.Drawing.Point(236, 265)
        Me.txtFRDFlexiBal.MaxLength = 3
        Me.txtFRDFlexiBal.Name = "txtFRDFlexiBal"
        Me.txtFRDFlexiBal.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDFlexiBal.TabIndex = 31
        Me.txtFRDFlexiBal.Text = "0"
        '
        'txtFRDRICH
        '
        Me.txtFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRICH.Location = New System.Drawing.Point(236, 244)
        Me.txtFRDRICH.MaxLength = 3
        Me.txtFRDRICH.Name = "txtFRDRICH"
        Me.txtFRDRICH.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDRICH.TabIndex = 29
        Me.txtFRDRICH.Text = "0"
        '
        'txtFRDMultiplier
        '
        Me.txtFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDMultiplier.Location = New System.Drawing.Point(236, 223)
        Me.txtFRDMultiplier.MaxLength = 3
        Me.txtFRDMultiplier.Name = "txtFRDMultiplier"
        Me.txtFRDMultiplier.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDMultiplier.TabIndex = 27
        Me.txtFRDMultiplier.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(6, 269)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDFlexiBal.TabIndex = 30
        Me.lblFRDFlexiBal.Text = "d) Flexi Balanced II"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(6, 248)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDRICH.TabIndex = 28
        Me.lblFRDRICH.Text = "c) R.I.C.H. II"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(6, 227)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDMultiplier.TabIndex = 26
        Me.lblFRDMultiplier.Text = "b) Multiplier II "
        '
        'btntopup
        '
        Me.btntopup.BackColor = System.Drawing.Color.Gray
        Me.btntopup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntopup.Location = New System.Drawing.Point(90, 354)
        Me.btntopup.Name = "btntopup"
        Me.btntopup.Size = New System.Drawing.Size(142, 23)
        Me.btntopup.TabIndex = 49
        Me.btntopup.Text = "Top Up"
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRGF.Location = New System.Drawing.Point(6, 188)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(270, 14)
        Me.chkFRDRGF.TabIndex = 23
        Me.chkFRDRGF.Text = "Return Guarantee Fund*"
        '
        'btnWithDrawal
        '
        Me.btnWithDrawal.BackColor = System.Drawing.Color.Gray
        Me.btnWithDrawal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWithDrawal.Location = New System.Drawing.Point(238, 354)
        Me.btnWithDrawal.Name = "btnWithDrawal"
        Me.btnWithDrawal.Size = New System.Drawing.Size(142, 23)
        Me.btnWithDrawal.TabIndex = 50
        Me.btnWithDrawal.Text = "WithDrawal"
        '
        'cmbPODTermOfIllustration
        '
        Me.cmbPODTermOfIllustration.Enabled = False
        Me.cmbPODTermOfIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODTermOfIllustration.Location = New System.Drawing.Point(654, 102)
        Me.cmbPODTermOfIllustration.MaxLength = 2
        Me.cmbPODTermOfIllustration.Name = "cmbPODTermOfIllustration"
        Me.cmbPODTermOfIllustration.ReadOnly = True
        Me.cmbPODTermOfIllustration.Size = New System.Drawing.Size(46, 20)
        Me.cmbPODTermOfIllustration.TabIndex = 20
        Me.cmbPODTermOfIllustration.TabStop = False
        Me.cmbPODTermOfIllustration.Text = "0"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(492, 456)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 70
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(320, 458)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 69
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 456)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 68
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(84, 452)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 67
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(595, 430)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 71
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(5, 458)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(71, 22)
        Me.btnDelete.TabIndex = 74
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(78, 430)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 62
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(6, 430)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(74, 14)
        Me.lblLAIncomeProof.TabIndex = 61
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(404, 432)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 64
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 432)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 66
        Me.PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(538, 404)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(216, 21)
        Me.cmbLAIdentityProof.TabIndex = 60
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(287, 406)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(175, 21)
        Me.cmbLAAddressProof.TabIndex = 57
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(109, 406)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 55
        Me.AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(595, 464)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 73
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(595, 446)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 72
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(240, 432)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 20)
        Me.lblLAMICRCode.TabIndex = 63
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(490, 432)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 65
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(464, 408)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 59
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(177, 408)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 56
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(5, 406)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(111, 21)
        Me.lblLAApplicationNo.TabIndex = 54
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(5, 384)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 100)
        Me.lblLAMain.TabIndex = 58
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'txtPODAgeofChildMaturity
        '
        Me.txtPODAgeofChildMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAgeofChildMaturity.Location = New System.Drawing.Point(654, 77)
        Me.txtPODAgeofChildMaturity.MaxLength = 2
        Me.txtPODAgeofChildMaturity.Name = "txtPODAgeofChildMaturity"
        Me.txtPODAgeofChildMaturity.Size = New System.Drawing.Size(46, 20)
        Me.txtPODAgeofChildMaturity.TabIndex = 11
        Me.txtPODAgeofChildMaturity.Text = "0"
        '
        'lblPODAgeofChildMaturity
        '
        Me.lblPODAgeofChildMaturity.BackColor = System.Drawing.Color.White
        Me.lblPODAgeofChildMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAgeofChildMaturity.Location = New System.Drawing.Point(502, 77)
        Me.lblPODAgeofChildMaturity.Name = "lblPODAgeofChildMaturity"
        Me.lblPODAgeofChildMaturity.Size = New System.Drawing.Size(138, 20)
        Me.lblPODAgeofChildMaturity.TabIndex = 10
        Me.lblPODAgeofChildMaturity.Text = "Age of Child at Maturity"
        '
        'txtPODAgeofChildEntry
        '
        Me.txtPODAgeofChildEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAgeofChildEntry.Location = New System.Drawing.Point(654, 51)
        Me.txtPODAgeofChildEntry.MaxLength = 2
        Me.txtPODAgeofChildEntry.Name = "txtPODAgeofChildEntry"
        Me.txtPODAgeofChildEntry.Size = New System.Drawing.Size(46, 20)
        Me.txtPODAgeofChildEntry.TabIndex = 9
        Me.txtPODAgeofChildEntry.Text = "0"
        '
        'lblPODAgeofChildEntry
        '
        Me.lblPODAgeofChildEntry.BackColor = System.Drawing.Color.White
        Me.lblPODAgeofChildEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAgeofChildEntry.Location = New System.Drawing.Point(502, 51)
        Me.lblPODAgeofChildEntry.Name = "lblPODAgeofChildEntry"
        Me.lblPODAgeofChildEntry.Size = New System.Drawing.Size(138, 20)
        Me.lblPODAgeofChildEntry.TabIndex = 8
        Me.lblPODAgeofChildEntry.Text = "Age of Child at Entry"
        '
        'txtFRDRiderTerm3
        '
        Me.txtFRDRiderTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm3.Location = New System.Drawing.Point(643, 236)
        Me.txtFRDRiderTerm3.MaxLength = 2
        Me.txtFRDRiderTerm3.Name = "txtFRDRiderTerm3"
        Me.txtFRDRiderTerm3.ReadOnly = True
        Me.txtFRDRiderTerm3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm3.TabIndex = 46
        Me.txtFRDRiderTerm3.TabStop = False
        Me.txtFRDRiderTerm3.Text = ""
        '
        'txtFRDRiderTerm2
        '
        Me.txtFRDRiderTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm2.Location = New System.Drawing.Point(643, 214)
        Me.txtFRDRiderTerm2.MaxLength = 2
        Me.txtFRDRiderTerm2.Name = "txtFRDRiderTerm2"
        Me.txtFRDRiderTerm2.ReadOnly = True
        Me.txtFRDRiderTerm2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm2.TabIndex = 43
        Me.txtFRDRiderTerm2.TabStop = False
        Me.txtFRDRiderTerm2.Text = ""
        '
        'txtFRDRiderTerm1
        '
        Me.txtFRDRiderTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm1.Location = New System.Drawing.Point(642, 193)
        Me.txtFRDRiderTerm1.MaxLength = 2
        Me.txtFRDRiderTerm1.Name = "txtFRDRiderTerm1"
        Me.txtFRDRiderTerm1.ReadOnly = True
        Me.txtFRDRiderTerm1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm1.TabIndex = 40
        Me.txtFRDRiderTerm1.TabStop = False
        Me.txtFRDRiderTerm1.Text = ""
        '
        'txtFRDRiderSA3
        '
        Me.txtFRDRiderSA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA3.Location = New System.Drawing.Point(553, 237)
        Me.txtFRDRiderSA3.MaxLength = 8
        Me.txtFRDRiderSA3.Name = "txtFRDRiderSA3"
        Me.txtFRDRiderSA3.ReadOnly = True
        Me.txtFRDRiderSA3.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA3.TabIndex = 45
        Me.txtFRDRiderSA3.TabStop = False
        Me.txtFRDRiderSA3.Text = ""
        '
        'txtFRDRiderSA2
        '
        Me.txtFRDRiderSA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA2.Location = New System.Drawing.Point(553, 215)
        Me.txtFRDRiderSA2.MaxLength = 9
        Me.txtFRDRiderSA2.Name = "txtFRDRiderSA2"
        Me.txtFRDRiderSA2.ReadOnly = True
        Me.txtFRDRiderSA2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA2.TabIndex = 42
        Me.txtFRDRiderSA2.TabStop = False
        Me.txtFRDRiderSA2.Text = ""
        '
        'txtFRDRiderSA1
        '
        Me.txtFRDRiderSA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA1.Location = New System.Drawing.Point(553, 193)
        Me.txtFRDRiderSA1.MaxLength = 9
        Me.txtFRDRiderSA1.Name = "txtFRDRiderSA1"
        Me.txtFRDRiderSA1.ReadOnly = True
        Me.txtFRDRiderSA1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA1.TabIndex = 39
        Me.txtFRDRiderSA1.TabStop = False
        Me.txtFRDRiderSA1.Text = ""
        '
        'txtFRDPreserver
        '
        Me.txtFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDPreserver.Location = New System.Drawing.Point(236, 328)
        Me.txtFRDPreserver.MaxLength = 3
        Me.txtFRDPreserver.Name = "txtFRDPreserver"
        Me.txtFRDPreserver.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDPreserver.TabIndex = 37
        Me.txtFRDPreserver.Text = "0"
        '
        'txtFRDProtecter
        '
        Me.txtFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDProtecter.Location = New System.Drawing.Point(236, 307)
        Me.txtFRDProtecter.MaxLength = 3
        Me.txtFRDProtecter.Name = "txtFRDProtecter"
        Me.txtFRDProtecter.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDProtecter.TabIndex = 35
        Me.txtFRDProtecter.Text = "0"
        '
        'txtFRDBalance
        '
        Me.txtFRDBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDBalance.Location = New System.Drawing.Point(236, 286)
        Me.txtFRDBalance.MaxLength = 3
        Me.txtFRDBalance.Name = "txtFRDBalance"
        Me.txtFRDBalance.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDBalance.TabIndex = 33
        Me.txtFRDBalance.Text = "0"
        '
        'txtFRDGrowth
        '
        Me.txtFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDGrowth.Location = New System.Drawing.Point(236, 202)
        Me.txtFRDGrowth.MaxLength = 3
        Me.txtFRDGrowth.Name = "txtFRDGrowth"
        Me.txtFRDGrowth.Size = New System.Drawing.Size(61, 20)
        Me.txtFRDGrowth.TabIndex = 25
        Me.txtFRDGrowth.Text = "0"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(643, 172)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(77, 17)
        Me.lblFRDinfo3.TabIndex = 48
        Me.lblFRDinfo3.Text = "Rider Term"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(553, 172)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(76, 17)
        Me.lblFRDinfo2.TabIndex = 47
        Me.lblFRDinfo2.Text = "Rider SA"
        '
        'chkFRDRider3
        '
        Me.chkFRDRider3.BackColor = System.Drawing.Color.White
        Me.chkFRDRider3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider3.Location = New System.Drawing.Point(299, 237)
        Me.chkFRDRider3.Name = "chkFRDRider3"
        Me.chkFRDRider3.Size = New System.Drawing.Size(249, 16)
        Me.chkFRDRider3.TabIndex = 44
        Me.chkFRDRider3.Text = "Waiver of Premium"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.BackColor = System.Drawing.Color.White
        Me.chkFRDRider2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider2.Location = New System.Drawing.Point(299, 215)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(249, 16)
        Me.chkFRDRider2.TabIndex = 41
        Me.chkFRDRider2.Text = "Income Benefit Rider"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.BackColor = System.Drawing.Color.White
        Me.chkFRDRider1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider1.Location = New System.Drawing.Point(299, 193)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(249, 16)
        Me.chkFRDRider1.TabIndex = 38
        Me.chkFRDRider1.Text = "Accident And Disability Benefit Rider"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(6, 332)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDPreserver.TabIndex = 36
        Me.lblFRDPreserver.Text = "g) Preserver"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(6, 311)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDProtecter.TabIndex = 34
        Me.lblFRDProtecter.Text = "f) Protector II"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(6, 290)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDBalanced.TabIndex = 32
        Me.lblFRDBalanced.Text = "e) Balancer II"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(6, 206)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(224, 16)
        Me.lblFRDGrowth.TabIndex = 24
        Me.lblFRDGrowth.Text = "a) Flexi Growth II"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 170)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 22
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(6, 150)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(754, 16)
        Me.lblFRDMain.TabIndex = 21
        Me.lblFRDMain.Text = "Please Enter Fund and Rider Details"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(386, 354)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(142, 23)
        Me.btnGenerateEBI.TabIndex = 52
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(382, 300)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(142, 23)
        Me.btnGenerateQPE.TabIndex = 51
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        Me.btnGenerateQPE.Visible = False
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(402, 103)
        Me.txtPODTotalFirstPremium.MaxLength = 10
        Me.txtPODTotalFirstPremium.Name = "txtPODTotalFirstPremium"
        Me.txtPODTotalFirstPremium.ReadOnly = True
        Me.txtPODTotalFirstPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODTotalFirstPremium.TabIndex = 16
        Me.txtPODTotalFirstPremium.TabStop = False
        Me.txtPODTotalFirstPremium.Text = "0"
        '
        'lblPODTotalFirstPremium
        '
        Me.lblPODTotalFirstPremium.BackColor = System.Drawing.Color.White
        Me.lblPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(285, 103)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(107, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 15
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(254, 51)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(51, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(311, 51)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(183, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSumAssured.Location = New System.Drawing.Point(402, 126)
        Me.txtPODSumAssured.MaxLength = 9
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(92, 20)
        Me.txtPODSumAssured.TabIndex = 18
        Me.txtPODSumAssured.Text = "0"
        '
        'txtPODAnnualPremium
        '
        Me.txtPODAnnualPremium.Enabled = False
        Me.txtPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(101, 127)
        Me.txtPODAnnualPremium.MaxLength = 10
        Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
        Me.txtPODAnnualPremium.ReadOnly = True
        Me.txtPODAnnualPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODAnnualPremium.TabIndex = 14
        Me.txtPODAnnualPremium.TabStop = False
        Me.txtPODAnnualPremium.Text = "0"
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPaymentMode.ItemHeight = 13
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-Cash/Cheque", "Monthly-ECS", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(101, 51)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(140, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(102, 77)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(90, 20)
        Me.txtPODModalPremium.TabIndex = 7
        Me.txtPODModalPremium.Text = "0"
        '
        'lblPODInfo
        '
        Me.lblPODInfo.BackColor = System.Drawing.Color.White
        Me.lblPODInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfo.Location = New System.Drawing.Point(4, 103)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(262, 20)
        Me.lblPODInfo.TabIndex = 12
        Me.lblPODInfo.Text = "Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.BackColor = System.Drawing.Color.White
        Me.lblPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSumAssured.Location = New System.Drawing.Point(285, 127)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(109, 20)
        Me.lblPODSumAssured.TabIndex = 17
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(4, 127)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODAnnualPremium.TabIndex = 13
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(502, 102)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(138, 20)
        Me.lblPODTermofIllustration.TabIndex = 19
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(4, 77)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODModalPremium.TabIndex = 6
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(4, 51)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 22)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Payment Mode"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.BackColor = System.Drawing.Color.White
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 29)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(754, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(5, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(754, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Talnerix SmartKid New Unit Linked Regular Premium (U41)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SmartkidNewULRP
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSKNULRP)
        Me.Name = "SmartkidNewULRP"
        Me.Size = New System.Drawing.Size(764, 484)
        Me.GPSKNULRP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
