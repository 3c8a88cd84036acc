Imports LAProducts.CommonClass

Partial Public Class SaveNProtectMass
    Inherits LAProducts.Product

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPSNPM = New System.Windows.Forms.GroupBox()
        Me.ChkPan = New System.Windows.Forms.CheckBox()
        Me.chkFrm60 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtModalPrem = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox()
        Me.txtInterestAmt = New System.Windows.Forms.TextBox()
        Me.txtSTAndEduCess = New System.Windows.Forms.TextBox()
        Me.txtPremArrear = New System.Windows.Forms.TextBox()
        Me.txtEduCess = New System.Windows.Forms.TextBox()
        Me.txtServiceTax = New System.Windows.Forms.TextBox()
        Me.txtPremInst = New System.Windows.Forms.TextBox()
        Me.lblPODECSCity = New System.Windows.Forms.Label()
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox()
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
        Me.cmbPODPCYear = New System.Windows.Forms.ComboBox()
        Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox()
        Me.cmbPODPCDay = New System.Windows.Forms.ComboBox()
        Me.cmbPODMonthlyPremium = New System.Windows.Forms.ComboBox()
        Me.lblPODMonthlyPremium = New System.Windows.Forms.Label()
        Me.lblPODPolicyDate = New System.Windows.Forms.Label()
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox()
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox()
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label()
        Me.lblPODPaymentMode = New System.Windows.Forms.Label()
        Me.lblFRDinfo4 = New System.Windows.Forms.Label()
        Me.txtFRDRiderCoverageAge1 = New System.Windows.Forms.TextBox()
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox()
        Me.lblFRDinfo3 = New System.Windows.Forms.Label()
        Me.txtFRDRiderCoverageTerm1 = New System.Windows.Forms.TextBox()
        Me.lblFRDinfo2 = New System.Windows.Forms.Label()
        Me.txtFRDRiderSumAssured1 = New System.Windows.Forms.TextBox()
        Me.lblFRDinfo1 = New System.Windows.Forms.Label()
        Me.btnGenerateEBI = New System.Windows.Forms.Button()
        Me.btnGenerateQPE = New System.Windows.Forms.Button()
        Me.lblPODInfoMain = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.ChkNRI = New System.Windows.Forms.CheckBox()
        Me.GPSNPM.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNPM
        '
        Me.GPSNPM.BackColor = System.Drawing.Color.White
        Me.GPSNPM.Controls.Add(Me.ChkNRI)
        Me.GPSNPM.Controls.Add(Me.ChkPan)
        Me.GPSNPM.Controls.Add(Me.chkFrm60)
        Me.GPSNPM.Controls.Add(Me.Label2)
        Me.GPSNPM.Controls.Add(Me.Label1)
        Me.GPSNPM.Controls.Add(Me.txtModalPrem)
        Me.GPSNPM.Controls.Add(Me.Label9)
        Me.GPSNPM.Controls.Add(Me.Label8)
        Me.GPSNPM.Controls.Add(Me.Label7)
        Me.GPSNPM.Controls.Add(Me.Label6)
        Me.GPSNPM.Controls.Add(Me.Label5)
        Me.GPSNPM.Controls.Add(Me.Label4)
        Me.GPSNPM.Controls.Add(Me.Label3)
        Me.GPSNPM.Controls.Add(Me.txtTotFirstPrem)
        Me.GPSNPM.Controls.Add(Me.txtInterestAmt)
        Me.GPSNPM.Controls.Add(Me.txtSTAndEduCess)
        Me.GPSNPM.Controls.Add(Me.txtPremArrear)
        Me.GPSNPM.Controls.Add(Me.txtEduCess)
        Me.GPSNPM.Controls.Add(Me.txtServiceTax)
        Me.GPSNPM.Controls.Add(Me.txtPremInst)
        Me.GPSNPM.Controls.Add(Me.lblPODECSCity)
        Me.GPSNPM.Controls.Add(Me.cmbPODECSCity)
        Me.GPSNPM.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPSNPM.Controls.Add(Me.lblPayModefpd)
        Me.GPSNPM.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPSNPM.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPSNPM.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPSNPM.Controls.Add(Me.btnDelete)
        Me.GPSNPM.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPSNPM.Controls.Add(Me.lblLAIncomeProof)
        Me.GPSNPM.Controls.Add(Me.txtLAMICRCode)
        Me.GPSNPM.Controls.Add(Me.txtLAPinCode)
        Me.GPSNPM.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPSNPM.Controls.Add(Me.cmbLAAddressProof)
        Me.GPSNPM.Controls.Add(Me.txtLAApplicationNo)
        Me.GPSNPM.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPSNPM.Controls.Add(Me.chkLAHtWt)
        Me.GPSNPM.Controls.Add(Me.lblLAMICRCode)
        Me.GPSNPM.Controls.Add(Me.lblLAPinCode)
        Me.GPSNPM.Controls.Add(Me.lblLAIdentityProof)
        Me.GPSNPM.Controls.Add(Me.lblLAAddressProof)
        Me.GPSNPM.Controls.Add(Me.lblLAApplicationNo)
        Me.GPSNPM.Controls.Add(Me.lblLAMain)
        Me.GPSNPM.Controls.Add(Me.cmbPODPCYear)
        Me.GPSNPM.Controls.Add(Me.cmbPODPCMonth)
        Me.GPSNPM.Controls.Add(Me.cmbPODPCDay)
        Me.GPSNPM.Controls.Add(Me.cmbPODMonthlyPremium)
        Me.GPSNPM.Controls.Add(Me.lblPODMonthlyPremium)
        Me.GPSNPM.Controls.Add(Me.lblPODPolicyDate)
        Me.GPSNPM.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPSNPM.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNPM.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPSNPM.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNPM.Controls.Add(Me.lblFRDinfo4)
        Me.GPSNPM.Controls.Add(Me.txtFRDRiderCoverageAge1)
        Me.GPSNPM.Controls.Add(Me.chkFRDRider1)
        Me.GPSNPM.Controls.Add(Me.lblFRDinfo3)
        Me.GPSNPM.Controls.Add(Me.txtFRDRiderCoverageTerm1)
        Me.GPSNPM.Controls.Add(Me.lblFRDinfo2)
        Me.GPSNPM.Controls.Add(Me.txtFRDRiderSumAssured1)
        Me.GPSNPM.Controls.Add(Me.lblFRDinfo1)
        Me.GPSNPM.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNPM.Controls.Add(Me.btnGenerateQPE)
        Me.GPSNPM.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNPM.Controls.Add(Me.lblInfo)
        Me.GPSNPM.Location = New System.Drawing.Point(0, -4)
        Me.GPSNPM.Name = "GPSNPM"
        Me.GPSNPM.Size = New System.Drawing.Size(764, 530)
        Me.GPSNPM.TabIndex = 0
        Me.GPSNPM.TabStop = False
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
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(416, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 20)
        Me.Label2.TabIndex = 137
        Me.Label2.Text = "Modal Premium"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(416, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 30)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Premium        "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtModalPrem
        '
        Me.txtModalPrem.Enabled = False
        Me.txtModalPrem.Location = New System.Drawing.Point(510, 186)
        Me.txtModalPrem.Name = "txtModalPrem"
        Me.txtModalPrem.ReadOnly = True
        Me.txtModalPrem.Size = New System.Drawing.Size(92, 20)
        Me.txtModalPrem.TabIndex = 135
        Me.txtModalPrem.TabStop = False
        Me.txtModalPrem.Text = "0"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(366, 274)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 20)
        Me.Label9.TabIndex = 134
        Me.Label9.Text = "Premium Arrear"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(366, 340)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 133
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(366, 318)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 20)
        Me.Label7.TabIndex = 132
        Me.Label7.Text = "Interest Amt."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(366, 296)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 131
        Me.Label6.Text = "ST and  " & Product.labelCess & " Arrears"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(366, 252)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 130
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(366, 230)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 129
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(366, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 128
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.Enabled = False
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(510, 340)
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(92, 20)
        Me.txtTotFirstPrem.TabIndex = 126
        Me.txtTotFirstPrem.TabStop = False
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtInterestAmt
        '
        Me.txtInterestAmt.Enabled = False
        Me.txtInterestAmt.Location = New System.Drawing.Point(510, 318)
        Me.txtInterestAmt.Name = "txtInterestAmt"
        Me.txtInterestAmt.ReadOnly = True
        Me.txtInterestAmt.Size = New System.Drawing.Size(92, 20)
        Me.txtInterestAmt.TabIndex = 125
        Me.txtInterestAmt.TabStop = False
        Me.txtInterestAmt.Text = "0"
        '
        'txtSTAndEduCess
        '
        Me.txtSTAndEduCess.Enabled = False
        Me.txtSTAndEduCess.Location = New System.Drawing.Point(510, 296)
        Me.txtSTAndEduCess.Name = "txtSTAndEduCess"
        Me.txtSTAndEduCess.ReadOnly = True
        Me.txtSTAndEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtSTAndEduCess.TabIndex = 124
        Me.txtSTAndEduCess.TabStop = False
        Me.txtSTAndEduCess.Text = "0"
        '
        'txtPremArrear
        '
        Me.txtPremArrear.Enabled = False
        Me.txtPremArrear.Location = New System.Drawing.Point(510, 274)
        Me.txtPremArrear.Name = "txtPremArrear"
        Me.txtPremArrear.ReadOnly = True
        Me.txtPremArrear.Size = New System.Drawing.Size(92, 20)
        Me.txtPremArrear.TabIndex = 123
        Me.txtPremArrear.TabStop = False
        Me.txtPremArrear.Text = "0"
        '
        'txtEduCess
        '
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Location = New System.Drawing.Point(510, 252)
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.ReadOnly = True
        Me.txtEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtEduCess.TabIndex = 122
        Me.txtEduCess.TabStop = False
        Me.txtEduCess.Text = "0"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Enabled = False
        Me.txtServiceTax.Location = New System.Drawing.Point(510, 230)
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.ReadOnly = True
        Me.txtServiceTax.Size = New System.Drawing.Size(92, 20)
        Me.txtServiceTax.TabIndex = 121
        Me.txtServiceTax.TabStop = False
        Me.txtServiceTax.Text = "0"
        '
        'txtPremInst
        '
        Me.txtPremInst.Enabled = False
        Me.txtPremInst.Location = New System.Drawing.Point(510, 208)
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtPremInst.TabIndex = 120
        Me.txtPremInst.TabStop = False
        Me.txtPremInst.Text = "0"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(8, 78)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(146, 20)
        Me.lblPODECSCity.TabIndex = 4
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(160, 76)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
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
        TotalFPD = ""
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
        MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 440)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 36
        PinCode = ""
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
        AppNo = ""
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
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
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
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(252, 102)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCYear.TabIndex = 9
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(208, 102)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODPCMonth.TabIndex = 8
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODPCDay.Location = New System.Drawing.Point(160, 102)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODPCDay.TabIndex = 7
        '
        'cmbPODMonthlyPremium
        '
        Me.cmbPODMonthlyPremium.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODMonthlyPremium.Items.AddRange(New Object() {"300", "400", "500"})
        Me.cmbPODMonthlyPremium.Location = New System.Drawing.Point(160, 126)
        Me.cmbPODMonthlyPremium.Name = "cmbPODMonthlyPremium"
        Me.cmbPODMonthlyPremium.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODMonthlyPremium.TabIndex = 11
        '
        'lblPODMonthlyPremium
        '
        Me.lblPODMonthlyPremium.Location = New System.Drawing.Point(8, 126)
        Me.lblPODMonthlyPremium.Name = "lblPODMonthlyPremium"
        Me.lblPODMonthlyPremium.Size = New System.Drawing.Size(148, 20)
        Me.lblPODMonthlyPremium.TabIndex = 10
        Me.lblPODMonthlyPremium.Text = "Monthly Premium"
        '
        'lblPODPolicyDate
        '
        Me.lblPODPolicyDate.Location = New System.Drawing.Point(8, 102)
        Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
        Me.lblPODPolicyDate.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPolicyDate.TabIndex = 6
        Me.lblPODPolicyDate.Text = "Policy Commencement Date"
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(466, 54)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(124, 21)
        Me.cmbPODTermofIllustration.TabIndex = 21
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(160, 52)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(314, 56)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(148, 20)
        Me.lblPODTermofIllustration.TabIndex = 20
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(8, 52)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'lblFRDinfo4
        '
        Me.lblFRDinfo4.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo4.Location = New System.Drawing.Point(336, 152)
        Me.lblFRDinfo4.Name = "lblFRDinfo4"
        Me.lblFRDinfo4.Size = New System.Drawing.Size(76, 30)
        Me.lblFRDinfo4.TabIndex = 15
        Me.lblFRDinfo4.Text = "Coverage Till Age"
        Me.lblFRDinfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageAge1
        '
        Me.txtFRDRiderCoverageAge1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.txtFRDRiderCoverageAge1.Enabled = False
        Me.txtFRDRiderCoverageAge1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge1.Location = New System.Drawing.Point(336, 184)
        Me.txtFRDRiderCoverageAge1.MaxLength = 3
        Me.txtFRDRiderCoverageAge1.Name = "txtFRDRiderCoverageAge1"
        Me.txtFRDRiderCoverageAge1.Size = New System.Drawing.Size(76, 20)
        Me.txtFRDRiderCoverageAge1.TabIndex = 19
        Me.txtFRDRiderCoverageAge1.Text = "0"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.Checked = True
        Me.chkFRDRider1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFRDRider1.Enabled = False
        Me.chkFRDRider1.Location = New System.Drawing.Point(6, 184)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(154, 20)
        Me.chkFRDRider1.TabIndex = 16
        Me.chkFRDRider1.Text = "Save N Protect Mass"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(260, 152)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(72, 30)
        Me.lblFRDinfo3.TabIndex = 14
        Me.lblFRDinfo3.Text = "Coverage Term"
        Me.lblFRDinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageTerm1
        '
        Me.txtFRDRiderCoverageTerm1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.txtFRDRiderCoverageTerm1.Enabled = False
        Me.txtFRDRiderCoverageTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm1.Location = New System.Drawing.Point(260, 184)
        Me.txtFRDRiderCoverageTerm1.MaxLength = 3
        Me.txtFRDRiderCoverageTerm1.Name = "txtFRDRiderCoverageTerm1"
        Me.txtFRDRiderCoverageTerm1.Size = New System.Drawing.Size(72, 20)
        Me.txtFRDRiderCoverageTerm1.TabIndex = 18
        Me.txtFRDRiderCoverageTerm1.Text = "0"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(164, 152)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(90, 30)
        Me.lblFRDinfo2.TabIndex = 13
        Me.lblFRDinfo2.Text = "Sum Assured"
        Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderSumAssured1
        '
        Me.txtFRDRiderSumAssured1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.txtFRDRiderSumAssured1.Enabled = False
        Me.txtFRDRiderSumAssured1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured1.Location = New System.Drawing.Point(164, 184)
        Me.txtFRDRiderSumAssured1.MaxLength = 3
        Me.txtFRDRiderSumAssured1.Name = "txtFRDRiderSumAssured1"
        Me.txtFRDRiderSumAssured1.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured1.TabIndex = 17
        Me.txtFRDRiderSumAssured1.Text = "0"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 152)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(154, 30)
        Me.lblFRDinfo1.TabIndex = 12
        Me.lblFRDinfo1.Text = "Fund Allocation"
        Me.lblFRDinfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.lblInfo.Text = "OBTERO Talnerix Save N Protect Mass (E00)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'SaveNProtectMass
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSNPM)
        Me.Name = "SaveNProtectMass"
        Me.Size = New System.Drawing.Size(764, 526)
        Me.GPSNPM.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
