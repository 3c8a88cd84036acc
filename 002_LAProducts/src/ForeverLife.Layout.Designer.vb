Partial Public Class ForeverLife
	Inherits LAProducts.Product

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.GPFEL = New System.Windows.Forms.GroupBox()
		Me.ChkPan = New System.Windows.Forms.CheckBox()
		Me.chkFrm60 = New System.Windows.Forms.CheckBox()
		Me.cmbSalesChannel = New System.Windows.Forms.ComboBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtTotFirstPrem = New System.Windows.Forms.TextBox()
		Me.txtInterestAmt = New System.Windows.Forms.TextBox()
		Me.txtStdEduCessArrears = New System.Windows.Forms.TextBox()
		Me.txtPremArrear = New System.Windows.Forms.TextBox()
		Me.txtServiceTax = New System.Windows.Forms.TextBox()
		Me.txtEduCess = New System.Windows.Forms.TextBox()
		Me.txtPremInst = New System.Windows.Forms.TextBox()
		Me.txtNSAPExtra = New System.Windows.Forms.TextBox()
		Me.txtFRDRPremInst4 = New System.Windows.Forms.TextBox()
		Me.txtFRDRPremInst3 = New System.Windows.Forms.TextBox()
		Me.txtFRDRPremInst2 = New System.Windows.Forms.TextBox()
		Me.txtFRDRPremInst1 = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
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
		Me.lblPODECSCity = New System.Windows.Forms.Label()
		Me.cmbPODECSCity = New System.Windows.Forms.ComboBox()
		Me.cmbPODPCYear = New System.Windows.Forms.ComboBox()
		Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox()
		Me.cmbPODPCDay = New System.Windows.Forms.ComboBox()
		Me.txtFRDTotal = New System.Windows.Forms.TextBox()
		Me.lblFRDTotal = New System.Windows.Forms.Label()
		Me.lblFRDinfo4 = New System.Windows.Forms.Label()
		Me.txtFRDRiderCoverageAge4 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderCoverageAge3 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderCoverageAge2 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderCoverageAge1 = New System.Windows.Forms.TextBox()
		Me.chkFRDRider4 = New System.Windows.Forms.CheckBox()
		Me.chkFRDRider3 = New System.Windows.Forms.CheckBox()
		Me.chkFRDRider2 = New System.Windows.Forms.CheckBox()
		Me.chkFRDRider1 = New System.Windows.Forms.CheckBox()
		Me.lblFRDinfo3 = New System.Windows.Forms.Label()
		Me.txtFRDRiderCoverageTerm4 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderCoverageTerm3 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderCoverageTerm2 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderCoverageTerm1 = New System.Windows.Forms.TextBox()
		Me.lblFRDinfo2 = New System.Windows.Forms.Label()
		Me.cmbFRDSpouseAge = New System.Windows.Forms.ComboBox()
		Me.cmbFRDFrequencyofPension = New System.Windows.Forms.ComboBox()
		Me.lblFRDSpouseAge = New System.Windows.Forms.Label()
		Me.lblFRDFrequencyofPension = New System.Windows.Forms.Label()
		Me.cmbFRDAnnuityLifeGuarented = New System.Windows.Forms.ComboBox()
		Me.optFRDAnnuityLifeGuarented = New System.Windows.Forms.RadioButton()
		Me.optFRDAnnuityJointWoRPP = New System.Windows.Forms.RadioButton()
		Me.optFRDAnnuityJointWRPP = New System.Windows.Forms.RadioButton()
		Me.optFRDAnnuityLifeWRPP = New System.Windows.Forms.RadioButton()
		Me.optFRDAnnuityLifeWoRPP = New System.Windows.Forms.RadioButton()
		Me.lblFRDinfo5 = New System.Windows.Forms.Label()
		Me.txtFRDRiderSumAssured4 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderSumAssured3 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderSumAssured2 = New System.Windows.Forms.TextBox()
		Me.txtFRDRiderSumAssured1 = New System.Windows.Forms.TextBox()
		Me.lblFRDinfo1 = New System.Windows.Forms.Label()
		Me.txtPODSumAssured = New System.Windows.Forms.TextBox()
		Me.lblPODPolicyDate = New System.Windows.Forms.Label()
		Me.lblPODSumAssured = New System.Windows.Forms.Label()
		Me.btnGenerateEBI = New System.Windows.Forms.Button()
		Me.btnGenerateQPE = New System.Windows.Forms.Button()
		Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox()
		Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox()
		Me.lblPODTermofIllustration = New System.Windows.Forms.Label()
		Me.lblPODPaymentMode = New System.Windows.Forms.Label()
		Me.lblPODInfoMain = New System.Windows.Forms.Label()
		Me.lblInfo = New System.Windows.Forms.Label()
		Me.GPFEL.SuspendLayout()
		Me.SuspendLayout()
		'
		'GPFEL
		'
		Me.GPFEL.BackColor = System.Drawing.Color.White
		Me.GPFEL.Controls.Add(Me.ChkPan)
		Me.GPFEL.Controls.Add(Me.chkFrm60)
		Me.GPFEL.Controls.Add(Me.cmbSalesChannel)
		Me.GPFEL.Controls.Add(Me.Label10)
		Me.GPFEL.Controls.Add(Me.Label9)
		Me.GPFEL.Controls.Add(Me.Label8)
		Me.GPFEL.Controls.Add(Me.Label7)
		Me.GPFEL.Controls.Add(Me.Label6)
		Me.GPFEL.Controls.Add(Me.Label5)
		Me.GPFEL.Controls.Add(Me.Label4)
		Me.GPFEL.Controls.Add(Me.Label3)
		Me.GPFEL.Controls.Add(Me.Label2)
		Me.GPFEL.Controls.Add(Me.txtTotFirstPrem)
		Me.GPFEL.Controls.Add(Me.txtInterestAmt)
		Me.GPFEL.Controls.Add(Me.txtStdEduCessArrears)
		Me.GPFEL.Controls.Add(Me.txtPremArrear)
		Me.GPFEL.Controls.Add(Me.txtServiceTax)
		Me.GPFEL.Controls.Add(Me.txtEduCess)
		Me.GPFEL.Controls.Add(Me.txtPremInst)
		Me.GPFEL.Controls.Add(Me.txtNSAPExtra)
		Me.GPFEL.Controls.Add(Me.txtFRDRPremInst4)
		Me.GPFEL.Controls.Add(Me.txtFRDRPremInst3)
		Me.GPFEL.Controls.Add(Me.txtFRDRPremInst2)
		Me.GPFEL.Controls.Add(Me.txtFRDRPremInst1)
		Me.GPFEL.Controls.Add(Me.Label1)
		Me.GPFEL.Controls.Add(Me.cmbLAPayModeFPD)
		Me.GPFEL.Controls.Add(Me.lblPayModefpd)
		Me.GPFEL.Controls.Add(Me.txtLACollectedFirstPremium)
		Me.GPFEL.Controls.Add(Me.lblLACollectedFirstPremium)
		Me.GPFEL.Controls.Add(Me.chkLAEBIProofProvided)
		Me.GPFEL.Controls.Add(Me.btnDelete)
		Me.GPFEL.Controls.Add(Me.cmbLAIncomeProof)
		Me.GPFEL.Controls.Add(Me.lblLAIncomeProof)
		Me.GPFEL.Controls.Add(Me.txtLAMICRCode)
		Me.GPFEL.Controls.Add(Me.txtLAPinCode)
		Me.GPFEL.Controls.Add(Me.cmbLAIdentityProof)
		Me.GPFEL.Controls.Add(Me.cmbLAAddressProof)
		Me.GPFEL.Controls.Add(Me.txtLAApplicationNo)
		Me.GPFEL.Controls.Add(Me.chkLANomProposerAppointee)
		Me.GPFEL.Controls.Add(Me.chkLAHtWt)
		Me.GPFEL.Controls.Add(Me.lblLAMICRCode)
		Me.GPFEL.Controls.Add(Me.lblLAPinCode)
		Me.GPFEL.Controls.Add(Me.lblLAIdentityProof)
		Me.GPFEL.Controls.Add(Me.lblLAAddressProof)
		Me.GPFEL.Controls.Add(Me.lblLAApplicationNo)
		Me.GPFEL.Controls.Add(Me.lblLAMain)
		Me.GPFEL.Controls.Add(Me.lblPODECSCity)
		Me.GPFEL.Controls.Add(Me.cmbPODECSCity)
		Me.GPFEL.Controls.Add(Me.cmbPODPCYear)
		Me.GPFEL.Controls.Add(Me.cmbPODPCMonth)
		Me.GPFEL.Controls.Add(Me.cmbPODPCDay)
		Me.GPFEL.Controls.Add(Me.txtFRDTotal)
		Me.GPFEL.Controls.Add(Me.lblFRDTotal)
		Me.GPFEL.Controls.Add(Me.lblFRDinfo4)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageAge4)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageAge3)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageAge2)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageAge1)
		Me.GPFEL.Controls.Add(Me.chkFRDRider4)
		Me.GPFEL.Controls.Add(Me.chkFRDRider3)
		Me.GPFEL.Controls.Add(Me.chkFRDRider2)
		Me.GPFEL.Controls.Add(Me.chkFRDRider1)
		Me.GPFEL.Controls.Add(Me.lblFRDinfo3)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageTerm4)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageTerm3)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageTerm2)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderCoverageTerm1)
		Me.GPFEL.Controls.Add(Me.lblFRDinfo2)
		Me.GPFEL.Controls.Add(Me.cmbFRDSpouseAge)
		Me.GPFEL.Controls.Add(Me.cmbFRDFrequencyofPension)
		Me.GPFEL.Controls.Add(Me.lblFRDSpouseAge)
		Me.GPFEL.Controls.Add(Me.lblFRDFrequencyofPension)
		Me.GPFEL.Controls.Add(Me.cmbFRDAnnuityLifeGuarented)
		Me.GPFEL.Controls.Add(Me.optFRDAnnuityLifeGuarented)
		Me.GPFEL.Controls.Add(Me.optFRDAnnuityJointWoRPP)
		Me.GPFEL.Controls.Add(Me.optFRDAnnuityJointWRPP)
		Me.GPFEL.Controls.Add(Me.optFRDAnnuityLifeWRPP)
		Me.GPFEL.Controls.Add(Me.optFRDAnnuityLifeWoRPP)
		Me.GPFEL.Controls.Add(Me.lblFRDinfo5)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderSumAssured4)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderSumAssured3)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderSumAssured2)
		Me.GPFEL.Controls.Add(Me.txtFRDRiderSumAssured1)
		Me.GPFEL.Controls.Add(Me.lblFRDinfo1)
		Me.GPFEL.Controls.Add(Me.txtPODSumAssured)
		Me.GPFEL.Controls.Add(Me.lblPODPolicyDate)
		Me.GPFEL.Controls.Add(Me.lblPODSumAssured)
		Me.GPFEL.Controls.Add(Me.btnGenerateEBI)
		Me.GPFEL.Controls.Add(Me.btnGenerateQPE)
		Me.GPFEL.Controls.Add(Me.cmbPODTermofIllustration)
		Me.GPFEL.Controls.Add(Me.cmbPODPaymentMode)
		Me.GPFEL.Controls.Add(Me.lblPODTermofIllustration)
		Me.GPFEL.Controls.Add(Me.lblPODPaymentMode)
		Me.GPFEL.Controls.Add(Me.lblPODInfoMain)
		Me.GPFEL.Controls.Add(Me.lblInfo)
		Me.GPFEL.Location = New System.Drawing.Point(0, -4)
		Me.GPFEL.Name = "GPFEL"
		Me.GPFEL.Size = New System.Drawing.Size(764, 774)
		Me.GPFEL.TabIndex = 0
		Me.GPFEL.TabStop = False
		'
		'ChkPan
		'
		Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.ChkPan.Enabled = False
		Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPan.Location = New System.Drawing.Point(595, 710)
		Me.ChkPan.Name = "ChkPan"
		Me.ChkPan.Size = New System.Drawing.Size(96, 15)
		Me.ChkPan.TabIndex = 69
		Me.ChkPan.Text = "PAN"
		'
		'chkFrm60
		'
		Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.chkFrm60.Enabled = False
		Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFrm60.Location = New System.Drawing.Point(595, 724)
		Me.chkFrm60.Name = "chkFrm60"
		Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
		Me.chkFrm60.TabIndex = 70
		Me.chkFrm60.Text = "FORM60/61"
		'
		'cmbSalesChannel
		'
		Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSalesChannel.Items.AddRange(New Object(){"Proprietary", "Agency", "CA, Brokers & Others"})
		Me.cmbSalesChannel.Location = New System.Drawing.Point(392, 52)
		Me.cmbSalesChannel.Name = "cmbSalesChannel"
		Me.cmbSalesChannel.Size = New System.Drawing.Size(148, 21)
		Me.cmbSalesChannel.TabIndex = 128
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(308, 52)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(80, 20)
		Me.Label10.TabIndex = 127
		Me.Label10.Text = "Sales Channel"
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(306, 370)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(140, 20)
		Me.Label9.TabIndex = 90
		Me.Label9.Text = "Premium Arrear"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(306, 434)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(140, 20)
		Me.Label8.TabIndex = 89
		Me.Label8.Text = "Total First Premium"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(306, 412)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(140, 20)
		Me.Label7.TabIndex = 88
		Me.Label7.Text = "Interest Amt."
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(306, 392)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(140, 20)
		Me.Label6.TabIndex = 87
		Me.Label6.Text = "ST and  " & Product.labelCess & " Arrears"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(306, 350)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(140, 20)
		Me.Label5.TabIndex = 86
		Me.Label5.Text = Product.labelCess
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(306, 328)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(140, 20)
		Me.Label4.TabIndex = 85
		Me.Label4.Text = "Service Tax"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(306, 308)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(140, 20)
		Me.Label3.TabIndex = 84
		Me.Label3.Text = "Premium Installment"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(306, 286)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(140, 20)
		Me.Label2.TabIndex = 83
		Me.Label2.Text = "Non-Std. Age Proof  Extra"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtTotFirstPrem
		'
		Me.txtTotFirstPrem.BackColor = System.Drawing.SystemColors.Window
		Me.txtTotFirstPrem.Enabled = False
		Me.txtTotFirstPrem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTotFirstPrem.Location = New System.Drawing.Point(448, 434)
		Me.txtTotFirstPrem.MaxLength = 2
		Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
		Me.txtTotFirstPrem.ReadOnly = True
		Me.txtTotFirstPrem.Size = New System.Drawing.Size(70, 20)
		Me.txtTotFirstPrem.TabIndex = 82
		Me.txtTotFirstPrem.Text = "0"
		'
		'txtInterestAmt
		'
		Me.txtInterestAmt.BackColor = System.Drawing.SystemColors.Window
		Me.txtInterestAmt.Enabled = False
		Me.txtInterestAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtInterestAmt.Location = New System.Drawing.Point(448, 412)
		Me.txtInterestAmt.MaxLength = 2
		Me.txtInterestAmt.Name = "txtInterestAmt"
		Me.txtInterestAmt.ReadOnly = True
		Me.txtInterestAmt.Size = New System.Drawing.Size(70, 20)
		Me.txtInterestAmt.TabIndex = 81
		Me.txtInterestAmt.Text = "0"
		'
		'txtStdEduCessArrears
		'
		Me.txtStdEduCessArrears.BackColor = System.Drawing.SystemColors.Window
		Me.txtStdEduCessArrears.Enabled = False
		Me.txtStdEduCessArrears.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtStdEduCessArrears.Location = New System.Drawing.Point(448, 390)
		Me.txtStdEduCessArrears.MaxLength = 2
		Me.txtStdEduCessArrears.Name = "txtStdEduCessArrears"
		Me.txtStdEduCessArrears.ReadOnly = True
		Me.txtStdEduCessArrears.Size = New System.Drawing.Size(70, 20)
		Me.txtStdEduCessArrears.TabIndex = 80
		Me.txtStdEduCessArrears.Text = "0"
		'
		'txtPremArrear
		'
		Me.txtPremArrear.BackColor = System.Drawing.SystemColors.Window
		Me.txtPremArrear.Enabled = False
		Me.txtPremArrear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPremArrear.Location = New System.Drawing.Point(448, 368)
		Me.txtPremArrear.MaxLength = 2
		Me.txtPremArrear.Name = "txtPremArrear"
		Me.txtPremArrear.ReadOnly = True
		Me.txtPremArrear.Size = New System.Drawing.Size(70, 20)
		Me.txtPremArrear.TabIndex = 79
		Me.txtPremArrear.Text = "0"
		'
		'txtServiceTax
		'
		Me.txtServiceTax.BackColor = System.Drawing.SystemColors.Window
		Me.txtServiceTax.Enabled = False
		Me.txtServiceTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtServiceTax.Location = New System.Drawing.Point(448, 324)
		Me.txtServiceTax.MaxLength = 2
		Me.txtServiceTax.Name = "txtServiceTax"
		Me.txtServiceTax.ReadOnly = True
		Me.txtServiceTax.Size = New System.Drawing.Size(70, 20)
		Me.txtServiceTax.TabIndex = 78
		Me.txtServiceTax.Text = "0"
		'
		'txtEduCess
		'
		Me.txtEduCess.BackColor = System.Drawing.SystemColors.Window
		Me.txtEduCess.Enabled = False
		Me.txtEduCess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEduCess.Location = New System.Drawing.Point(448, 346)
		Me.txtEduCess.MaxLength = 2
		Me.txtEduCess.Name = "txtEduCess"
		Me.txtEduCess.ReadOnly = True
		Me.txtEduCess.Size = New System.Drawing.Size(70, 20)
		Me.txtEduCess.TabIndex = 77
		Me.txtEduCess.Text = "0"
		'
		'txtPremInst
		'
		Me.txtPremInst.BackColor = System.Drawing.SystemColors.Window
		Me.txtPremInst.Enabled = False
		Me.txtPremInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPremInst.Location = New System.Drawing.Point(448, 306)
		Me.txtPremInst.MaxLength = 2
		Me.txtPremInst.Name = "txtPremInst"
		Me.txtPremInst.ReadOnly = True
		Me.txtPremInst.Size = New System.Drawing.Size(70, 20)
		Me.txtPremInst.TabIndex = 76
		Me.txtPremInst.Text = "0"
		'
		'txtNSAPExtra
		'
		Me.txtNSAPExtra.BackColor = System.Drawing.SystemColors.Window
		Me.txtNSAPExtra.Enabled = False
		Me.txtNSAPExtra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNSAPExtra.Location = New System.Drawing.Point(448, 284)
		Me.txtNSAPExtra.MaxLength = 2
		Me.txtNSAPExtra.Name = "txtNSAPExtra"
		Me.txtNSAPExtra.ReadOnly = True
		Me.txtNSAPExtra.Size = New System.Drawing.Size(70, 20)
		Me.txtNSAPExtra.TabIndex = 75
		Me.txtNSAPExtra.Text = "0"
		'
		'txtFRDRPremInst4
		'
		Me.txtFRDRPremInst4.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRPremInst4.Enabled = False
		Me.txtFRDRPremInst4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRPremInst4.Location = New System.Drawing.Point(448, 262)
		Me.txtFRDRPremInst4.MaxLength = 2
		Me.txtFRDRPremInst4.Name = "txtFRDRPremInst4"
		Me.txtFRDRPremInst4.ReadOnly = True
		Me.txtFRDRPremInst4.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRPremInst4.TabIndex = 74
		Me.txtFRDRPremInst4.Text = "0"
		'
		'txtFRDRPremInst3
		'
		Me.txtFRDRPremInst3.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRPremInst3.Enabled = False
		Me.txtFRDRPremInst3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRPremInst3.Location = New System.Drawing.Point(448, 240)
		Me.txtFRDRPremInst3.MaxLength = 2
		Me.txtFRDRPremInst3.Name = "txtFRDRPremInst3"
		Me.txtFRDRPremInst3.ReadOnly = True
		Me.txtFRDRPremInst3.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRPremInst3.TabIndex = 73
		Me.txtFRDRPremInst3.Text = "0"
		'
		'txtFRDRPremInst2
		'
		Me.txtFRDRPremInst2.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRPremInst2.Enabled = False
		Me.txtFRDRPremInst2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRPremInst2.Location = New System.Drawing.Point(448, 218)
		Me.txtFRDRPremInst2.MaxLength = 2
		Me.txtFRDRPremInst2.Name = "txtFRDRPremInst2"
		Me.txtFRDRPremInst2.ReadOnly = True
		Me.txtFRDRPremInst2.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRPremInst2.TabIndex = 72
		Me.txtFRDRPremInst2.Text = "0"
		'
		'txtFRDRPremInst1
		'
		Me.txtFRDRPremInst1.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRPremInst1.Enabled = False
		Me.txtFRDRPremInst1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRPremInst1.Location = New System.Drawing.Point(448, 196)
		Me.txtFRDRPremInst1.MaxLength = 2
		Me.txtFRDRPremInst1.Name = "txtFRDRPremInst1"
		Me.txtFRDRPremInst1.ReadOnly = True
		Me.txtFRDRPremInst1.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRPremInst1.TabIndex = 71
		Me.txtFRDRPremInst1.Text = "0"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(450, 164)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(68, 30)
		Me.Label1.TabIndex = 70
		Me.Label1.Text = "Premium Installment"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmbLAPayModeFPD
		'
		Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(493, 700)
		Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
		Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
		Me.cmbLAPayModeFPD.TabIndex = 65
		'
		'lblPayModefpd
		'
		Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPayModefpd.Location = New System.Drawing.Point(320, 704)
		Me.lblPayModefpd.Name = "lblPayModefpd"
		Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
		Me.lblPayModefpd.TabIndex = 64
		Me.lblPayModefpd.Text = "Mode of First Premium Payment"
		'
		'txtLACollectedFirstPremium
		'
		Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(214, 700)
		Me.txtLACollectedFirstPremium.MaxLength = 10
		Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
		Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
		Me.txtLACollectedFirstPremium.TabIndex = 63
		Me.TotalFPD = ""
		'
		'lblLACollectedFirstPremium
		'
		Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(82, 698)
		Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
		Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
		Me.lblLACollectedFirstPremium.TabIndex = 62
		Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
		'
		'chkLAEBIProofProvided
		'
		Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(595, 665)
		Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
		Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
		Me.chkLAEBIProofProvided.TabIndex = 66
		Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
		'
		'btnDelete
		'
		Me.btnDelete.BackColor = System.Drawing.Color.Gray
		Me.btnDelete.Location = New System.Drawing.Point(5, 702)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(69, 22)
		Me.btnDelete.TabIndex = 69
		Me.btnDelete.Text = "Delete"
		'
		'cmbLAIncomeProof
		'
		Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAIncomeProof.ItemHeight = 13
		Me.cmbLAIncomeProof.Items.AddRange(New Object(){"Yes", "No"})
		Me.cmbLAIncomeProof.Location = New System.Drawing.Point(76, 672)
		Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
		Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
		Me.cmbLAIncomeProof.TabIndex = 57
		'
		'lblLAIncomeProof
		'
		Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAIncomeProof.Location = New System.Drawing.Point(6, 674)
		Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
		Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
		Me.lblLAIncomeProof.TabIndex = 56
		Me.lblLAIncomeProof.Text = "Income Proof"
		'
		'txtLAMICRCode
		'
		Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAMICRCode.Location = New System.Drawing.Point(406, 674)
		Me.txtLAMICRCode.MaxLength = 9
		Me.txtLAMICRCode.Name = "txtLAMICRCode"
		Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
		Me.txtLAMICRCode.TabIndex = 59
		Me.MicrCode = ""
		'
		'txtLAPinCode
		'
		Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAPinCode.Location = New System.Drawing.Point(546, 674)
		Me.txtLAPinCode.MaxLength = 6
		Me.txtLAPinCode.Name = "txtLAPinCode"
		Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
		Me.txtLAPinCode.TabIndex = 61
		Me.PinCode = ""
		'
		'cmbLAIdentityProof
		'
		Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAIdentityProof.ItemHeight = 13
		Me.cmbLAIdentityProof.Items.AddRange(New Object(){"Yes", "No"})
		Me.cmbLAIdentityProof.Location = New System.Drawing.Point(530, 643)
		Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
		Me.cmbLAIdentityProof.Size = New System.Drawing.Size(226, 21)
		Me.cmbLAIdentityProof.TabIndex = 55
		'
		'cmbLAAddressProof
		'
		Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbLAAddressProof.ItemHeight = 13
		Me.cmbLAAddressProof.Items.AddRange(New Object(){"Yes", "No"})
		Me.cmbLAAddressProof.Location = New System.Drawing.Point(284, 648)
		Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
		Me.cmbLAAddressProof.Size = New System.Drawing.Size(172, 21)
		Me.cmbLAAddressProof.TabIndex = 53
		'
		'txtLAApplicationNo
		'
		Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLAApplicationNo.Location = New System.Drawing.Point(109, 654)
		Me.txtLAApplicationNo.MaxLength = 15
		Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
		Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
		Me.txtLAApplicationNo.TabIndex = 51
		Me.AppNo = ""
		'
		'chkLANomProposerAppointee
		'
		Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(595, 694)
		Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
		Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 16)
		Me.chkLANomProposerAppointee.TabIndex = 68
		Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
		'
		'chkLAHtWt
		'
		Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLAHtWt.Location = New System.Drawing.Point(595, 681)
		Me.chkLAHtWt.Name = "chkLAHtWt"
		Me.chkLAHtWt.Size = New System.Drawing.Size(158, 14)
		Me.chkLAHtWt.TabIndex = 67
		Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
		'
		'lblLAMICRCode
		'
		Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAMICRCode.Location = New System.Drawing.Point(242, 676)
		Me.lblLAMICRCode.Name = "lblLAMICRCode"
		Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
		Me.lblLAMICRCode.TabIndex = 58
		Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
		'
		'lblLAPinCode
		'
		Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAPinCode.Location = New System.Drawing.Point(492, 678)
		Me.lblLAPinCode.Name = "lblLAPinCode"
		Me.lblLAPinCode.Size = New System.Drawing.Size(52, 12)
		Me.lblLAPinCode.TabIndex = 60
		Me.lblLAPinCode.Text = "Pin Code"
		'
		'lblLAIdentityProof
		'
		Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAIdentityProof.Location = New System.Drawing.Point(458, 649)
		Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
		Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 12)
		Me.lblLAIdentityProof.TabIndex = 54
		Me.lblLAIdentityProof.Text = "Identity Proof"
		'
		'lblLAAddressProof
		'
		Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAAddressProof.Location = New System.Drawing.Point(177, 652)
		Me.lblLAAddressProof.Name = "lblLAAddressProof"
		Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
		Me.lblLAAddressProof.TabIndex = 52
		Me.lblLAAddressProof.Text = "Address/Photo Proof"
		'
		'lblLAApplicationNo
		'
		Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAApplicationNo.Location = New System.Drawing.Point(5, 652)
		Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
		Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 14)
		Me.lblLAApplicationNo.TabIndex = 50
		Me.lblLAApplicationNo.Text = "Application Form No."
		'
		'lblLAMain
		'
		Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLAMain.Location = New System.Drawing.Point(5, 627)
		Me.lblLAMain.Name = "lblLAMain"
		Me.lblLAMain.Size = New System.Drawing.Size(754, 122)
		Me.lblLAMain.TabIndex = 49
		Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" &
    "SCs/UMs)"
		'
		'lblPODECSCity
		'
		Me.lblPODECSCity.BackColor = System.Drawing.Color.White
		Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPODECSCity.Location = New System.Drawing.Point(8, 74)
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
		Me.cmbPODECSCity.Location = New System.Drawing.Point(156, 72)
		Me.cmbPODECSCity.Name = "cmbPODECSCity"
		Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
		Me.cmbPODECSCity.TabIndex = 5
		Me.cmbPODECSCity.Visible = False
		'
		'cmbPODPCYear
		'
		Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODPCYear.Location = New System.Drawing.Point(248, 116)
		Me.cmbPODPCYear.Name = "cmbPODPCYear"
		Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
		Me.cmbPODPCYear.TabIndex = 11
		'
		'cmbPODPCMonth
		'
		Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODPCMonth.Items.AddRange(New Object(){"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
		Me.cmbPODPCMonth.Location = New System.Drawing.Point(204, 116)
		Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
		Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
		Me.cmbPODPCMonth.TabIndex = 10
		'
		'cmbPODPCDay
		'
		Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODPCDay.Items.AddRange(New Object(){"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28"})
		Me.cmbPODPCDay.Location = New System.Drawing.Point(156, 116)
		Me.cmbPODPCDay.Name = "cmbPODPCDay"
		Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
		Me.cmbPODPCDay.TabIndex = 9
		'
		'txtFRDTotal
		'
		Me.txtFRDTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDTotal.Location = New System.Drawing.Point(214, 286)
		Me.txtFRDTotal.MaxLength = 10
		Me.txtFRDTotal.Name = "txtFRDTotal"
		Me.txtFRDTotal.ReadOnly = True
		Me.txtFRDTotal.Size = New System.Drawing.Size(90, 20)
		Me.txtFRDTotal.TabIndex = 35
		Me.txtFRDTotal.TabStop = False
		Me.txtFRDTotal.Text = "0"
		'
		'lblFRDTotal
		'
		Me.lblFRDTotal.Location = New System.Drawing.Point(126, 288)
		Me.lblFRDTotal.Name = "lblFRDTotal"
		Me.lblFRDTotal.Size = New System.Drawing.Size(82, 18)
		Me.lblFRDTotal.TabIndex = 34
		Me.lblFRDTotal.Text = "Total"
		'
		'lblFRDinfo4
		'
		Me.lblFRDinfo4.BackColor = System.Drawing.Color.White
		Me.lblFRDinfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDinfo4.Location = New System.Drawing.Point(376, 164)
		Me.lblFRDinfo4.Name = "lblFRDinfo4"
		Me.lblFRDinfo4.Size = New System.Drawing.Size(70, 30)
		Me.lblFRDinfo4.TabIndex = 17
		Me.lblFRDinfo4.Text = "Coverage Till Age"
		Me.lblFRDinfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtFRDRiderCoverageAge4
		'
		Me.txtFRDRiderCoverageAge4.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageAge4.Enabled = False
		Me.txtFRDRiderCoverageAge4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageAge4.Location = New System.Drawing.Point(376, 262)
		Me.txtFRDRiderCoverageAge4.MaxLength = 2
		Me.txtFRDRiderCoverageAge4.Name = "txtFRDRiderCoverageAge4"
		Me.txtFRDRiderCoverageAge4.ReadOnly = True
		Me.txtFRDRiderCoverageAge4.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRiderCoverageAge4.TabIndex = 33
		Me.txtFRDRiderCoverageAge4.Text = "0"
		'
		'txtFRDRiderCoverageAge3
		'
		Me.txtFRDRiderCoverageAge3.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageAge3.Enabled = False
		Me.txtFRDRiderCoverageAge3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageAge3.Location = New System.Drawing.Point(376, 240)
		Me.txtFRDRiderCoverageAge3.MaxLength = 2
		Me.txtFRDRiderCoverageAge3.Name = "txtFRDRiderCoverageAge3"
		Me.txtFRDRiderCoverageAge3.ReadOnly = True
		Me.txtFRDRiderCoverageAge3.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRiderCoverageAge3.TabIndex = 29
		Me.txtFRDRiderCoverageAge3.Text = "0"
		'
		'txtFRDRiderCoverageAge2
		'
		Me.txtFRDRiderCoverageAge2.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageAge2.Enabled = False
		Me.txtFRDRiderCoverageAge2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageAge2.Location = New System.Drawing.Point(376, 218)
		Me.txtFRDRiderCoverageAge2.MaxLength = 2
		Me.txtFRDRiderCoverageAge2.Name = "txtFRDRiderCoverageAge2"
		Me.txtFRDRiderCoverageAge2.ReadOnly = True
		Me.txtFRDRiderCoverageAge2.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRiderCoverageAge2.TabIndex = 25
		Me.txtFRDRiderCoverageAge2.Text = "0"
		'
		'txtFRDRiderCoverageAge1
		'
		Me.txtFRDRiderCoverageAge1.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageAge1.Enabled = False
		Me.txtFRDRiderCoverageAge1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageAge1.Location = New System.Drawing.Point(376, 196)
		Me.txtFRDRiderCoverageAge1.MaxLength = 2
		Me.txtFRDRiderCoverageAge1.Name = "txtFRDRiderCoverageAge1"
		Me.txtFRDRiderCoverageAge1.ReadOnly = True
		Me.txtFRDRiderCoverageAge1.Size = New System.Drawing.Size(70, 20)
		Me.txtFRDRiderCoverageAge1.TabIndex = 21
		Me.txtFRDRiderCoverageAge1.Text = "0"
		'
		'chkFRDRider4
		'
		Me.chkFRDRider4.Location = New System.Drawing.Point(6, 264)
		Me.chkFRDRider4.Name = "chkFRDRider4"
		Me.chkFRDRider4.Size = New System.Drawing.Size(206, 20)
		Me.chkFRDRider4.TabIndex = 30
		Me.chkFRDRider4.Text = "Critical Illness Rider"
		'
		'chkFRDRider3
		'
		Me.chkFRDRider3.Location = New System.Drawing.Point(6, 242)
		Me.chkFRDRider3.Name = "chkFRDRider3"
		Me.chkFRDRider3.Size = New System.Drawing.Size(206, 20)
		Me.chkFRDRider3.TabIndex = 26
		Me.chkFRDRider3.Text = "Accident Benefit Rider"
		'
		'chkFRDRider2
		'
		Me.chkFRDRider2.Location = New System.Drawing.Point(6, 220)
		Me.chkFRDRider2.Name = "chkFRDRider2"
		Me.chkFRDRider2.Size = New System.Drawing.Size(206, 20)
		Me.chkFRDRider2.TabIndex = 22
		Me.chkFRDRider2.Text = "Accident and Disability Benefit Rider"
		'
		'chkFRDRider1
		'
		Me.chkFRDRider1.Checked = True
		Me.chkFRDRider1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkFRDRider1.Enabled = False
		Me.chkFRDRider1.Location = New System.Drawing.Point(6, 198)
		Me.chkFRDRider1.Name = "chkFRDRider1"
		Me.chkFRDRider1.Size = New System.Drawing.Size(206, 20)
		Me.chkFRDRider1.TabIndex = 18
		Me.chkFRDRider1.Text = "Forever Life"
		'
		'lblFRDinfo3
		'
		Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
		Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDinfo3.Location = New System.Drawing.Point(306, 164)
		Me.lblFRDinfo3.Name = "lblFRDinfo3"
		Me.lblFRDinfo3.Size = New System.Drawing.Size(66, 30)
		Me.lblFRDinfo3.TabIndex = 16
		Me.lblFRDinfo3.Text = "Coverage Term"
		Me.lblFRDinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtFRDRiderCoverageTerm4
		'
		Me.txtFRDRiderCoverageTerm4.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageTerm4.Enabled = False
		Me.txtFRDRiderCoverageTerm4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageTerm4.Location = New System.Drawing.Point(306, 262)
		Me.txtFRDRiderCoverageTerm4.MaxLength = 2
		Me.txtFRDRiderCoverageTerm4.Name = "txtFRDRiderCoverageTerm4"
		Me.txtFRDRiderCoverageTerm4.ReadOnly = True
		Me.txtFRDRiderCoverageTerm4.Size = New System.Drawing.Size(66, 20)
		Me.txtFRDRiderCoverageTerm4.TabIndex = 32
		Me.txtFRDRiderCoverageTerm4.Text = "0"
		'
		'txtFRDRiderCoverageTerm3
		'
		Me.txtFRDRiderCoverageTerm3.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageTerm3.Enabled = False
		Me.txtFRDRiderCoverageTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageTerm3.Location = New System.Drawing.Point(306, 240)
		Me.txtFRDRiderCoverageTerm3.MaxLength = 2
		Me.txtFRDRiderCoverageTerm3.Name = "txtFRDRiderCoverageTerm3"
		Me.txtFRDRiderCoverageTerm3.ReadOnly = True
		Me.txtFRDRiderCoverageTerm3.Size = New System.Drawing.Size(66, 20)
		Me.txtFRDRiderCoverageTerm3.TabIndex = 28
		Me.txtFRDRiderCoverageTerm3.Text = "0"
		'
		'txtFRDRiderCoverageTerm2
		'
		Me.txtFRDRiderCoverageTerm2.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageTerm2.Enabled = False
		Me.txtFRDRiderCoverageTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageTerm2.Location = New System.Drawing.Point(306, 218)
		Me.txtFRDRiderCoverageTerm2.MaxLength = 2
		Me.txtFRDRiderCoverageTerm2.Name = "txtFRDRiderCoverageTerm2"
		Me.txtFRDRiderCoverageTerm2.ReadOnly = True
		Me.txtFRDRiderCoverageTerm2.Size = New System.Drawing.Size(66, 20)
		Me.txtFRDRiderCoverageTerm2.TabIndex = 24
		Me.txtFRDRiderCoverageTerm2.Text = "0"
		'
		'txtFRDRiderCoverageTerm1
		'
		Me.txtFRDRiderCoverageTerm1.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderCoverageTerm1.Enabled = False
		Me.txtFRDRiderCoverageTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderCoverageTerm1.Location = New System.Drawing.Point(306, 196)
		Me.txtFRDRiderCoverageTerm1.MaxLength = 2
		Me.txtFRDRiderCoverageTerm1.Name = "txtFRDRiderCoverageTerm1"
		Me.txtFRDRiderCoverageTerm1.ReadOnly = True
		Me.txtFRDRiderCoverageTerm1.Size = New System.Drawing.Size(66, 20)
		Me.txtFRDRiderCoverageTerm1.TabIndex = 20
		Me.txtFRDRiderCoverageTerm1.Text = "0"
		'
		'lblFRDinfo2
		'
		Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
		Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDinfo2.Location = New System.Drawing.Point(214, 164)
		Me.lblFRDinfo2.Name = "lblFRDinfo2"
		Me.lblFRDinfo2.Size = New System.Drawing.Size(88, 30)
		Me.lblFRDinfo2.TabIndex = 15
		Me.lblFRDinfo2.Text = "Sum Assured"
		Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmbFRDSpouseAge
		'
		Me.cmbFRDSpouseAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFRDSpouseAge.Location = New System.Drawing.Point(324, 574)
		Me.cmbFRDSpouseAge.Name = "cmbFRDSpouseAge"
		Me.cmbFRDSpouseAge.Size = New System.Drawing.Size(64, 21)
		Me.cmbFRDSpouseAge.TabIndex = 46
		'
		'cmbFRDFrequencyofPension
		'
		Me.cmbFRDFrequencyofPension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFRDFrequencyofPension.Items.AddRange(New Object(){"Annual", "Half Yearly", "Quarterly", "Monthly"})
		Me.cmbFRDFrequencyofPension.Location = New System.Drawing.Point(128, 574)
		Me.cmbFRDFrequencyofPension.Name = "cmbFRDFrequencyofPension"
		Me.cmbFRDFrequencyofPension.Size = New System.Drawing.Size(118, 21)
		Me.cmbFRDFrequencyofPension.TabIndex = 44
		'
		'lblFRDSpouseAge
		'
		Me.lblFRDSpouseAge.BackColor = System.Drawing.Color.White
		Me.lblFRDSpouseAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDSpouseAge.Location = New System.Drawing.Point(252, 574)
		Me.lblFRDSpouseAge.Name = "lblFRDSpouseAge"
		Me.lblFRDSpouseAge.Size = New System.Drawing.Size(66, 20)
		Me.lblFRDSpouseAge.TabIndex = 45
		Me.lblFRDSpouseAge.Text = "Spouse Age"
		'
		'lblFRDFrequencyofPension
		'
		Me.lblFRDFrequencyofPension.BackColor = System.Drawing.Color.White
		Me.lblFRDFrequencyofPension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDFrequencyofPension.Location = New System.Drawing.Point(8, 574)
		Me.lblFRDFrequencyofPension.Name = "lblFRDFrequencyofPension"
		Me.lblFRDFrequencyofPension.Size = New System.Drawing.Size(116, 20)
		Me.lblFRDFrequencyofPension.TabIndex = 43
		Me.lblFRDFrequencyofPension.Text = "Frequency of Pension"
		'
		'cmbFRDAnnuityLifeGuarented
		'
		Me.cmbFRDAnnuityLifeGuarented.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFRDAnnuityLifeGuarented.Enabled = False
		Me.cmbFRDAnnuityLifeGuarented.Items.AddRange(New Object(){"5", "10", "15"})
		Me.cmbFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(324, 550)
		Me.cmbFRDAnnuityLifeGuarented.Name = "cmbFRDAnnuityLifeGuarented"
		Me.cmbFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(64, 21)
		Me.cmbFRDAnnuityLifeGuarented.TabIndex = 42
		'
		'optFRDAnnuityLifeGuarented
		'
		Me.optFRDAnnuityLifeGuarented.Location = New System.Drawing.Point(8, 554)
		Me.optFRDAnnuityLifeGuarented.Name = "optFRDAnnuityLifeGuarented"
		Me.optFRDAnnuityLifeGuarented.Size = New System.Drawing.Size(314, 18)
		Me.optFRDAnnuityLifeGuarented.TabIndex = 41
		Me.optFRDAnnuityLifeGuarented.Tag = "4"
		Me.optFRDAnnuityLifeGuarented.Text = "Life Annuity Guarenteed for 5 years, 10 Years or 15 Years"
		'
		'optFRDAnnuityJointWoRPP
		'
		Me.optFRDAnnuityJointWoRPP.Location = New System.Drawing.Point(8, 536)
		Me.optFRDAnnuityJointWoRPP.Name = "optFRDAnnuityJointWoRPP"
		Me.optFRDAnnuityJointWoRPP.Size = New System.Drawing.Size(314, 16)
		Me.optFRDAnnuityJointWoRPP.TabIndex = 40
		Me.optFRDAnnuityJointWoRPP.Tag = "3"
		Me.optFRDAnnuityJointWoRPP.Text = "Joint Life, Last Survivor without Return of Purchase Price"
		'
		'optFRDAnnuityJointWRPP
		'
		Me.optFRDAnnuityJointWRPP.Location = New System.Drawing.Point(8, 518)
		Me.optFRDAnnuityJointWRPP.Name = "optFRDAnnuityJointWRPP"
		Me.optFRDAnnuityJointWRPP.Size = New System.Drawing.Size(314, 16)
		Me.optFRDAnnuityJointWRPP.TabIndex = 39
		Me.optFRDAnnuityJointWRPP.Tag = "2"
		Me.optFRDAnnuityJointWRPP.Text = "Joint Life, Last Survivor with Return of Purchase Price"
		'
		'optFRDAnnuityLifeWRPP
		'
		Me.optFRDAnnuityLifeWRPP.Location = New System.Drawing.Point(8, 500)
		Me.optFRDAnnuityLifeWRPP.Name = "optFRDAnnuityLifeWRPP"
		Me.optFRDAnnuityLifeWRPP.Size = New System.Drawing.Size(278, 16)
		Me.optFRDAnnuityLifeWRPP.TabIndex = 38
		Me.optFRDAnnuityLifeWRPP.Tag = "1"
		Me.optFRDAnnuityLifeWRPP.Text = "Life Annuity with Return of Purchase Price"
		'
		'optFRDAnnuityLifeWoRPP
		'
		Me.optFRDAnnuityLifeWoRPP.Checked = True
		Me.optFRDAnnuityLifeWoRPP.Location = New System.Drawing.Point(8, 482)
		Me.optFRDAnnuityLifeWoRPP.Name = "optFRDAnnuityLifeWoRPP"
		Me.optFRDAnnuityLifeWoRPP.Size = New System.Drawing.Size(278, 16)
		Me.optFRDAnnuityLifeWoRPP.TabIndex = 37
		Me.optFRDAnnuityLifeWoRPP.TabStop = True
		Me.optFRDAnnuityLifeWoRPP.Tag = "0"
		Me.optFRDAnnuityLifeWoRPP.Text = "Life Annuity without Return of Purchase Price"
		'
		'lblFRDinfo5
		'
		Me.lblFRDinfo5.BackColor = System.Drawing.Color.White
		Me.lblFRDinfo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDinfo5.Location = New System.Drawing.Point(8, 464)
		Me.lblFRDinfo5.Name = "lblFRDinfo5"
		Me.lblFRDinfo5.Size = New System.Drawing.Size(198, 16)
		Me.lblFRDinfo5.TabIndex = 36
		Me.lblFRDinfo5.Text = "Annuity"
		'
		'txtFRDRiderSumAssured4
		'
		Me.txtFRDRiderSumAssured4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderSumAssured4.Location = New System.Drawing.Point(214, 262)
		Me.txtFRDRiderSumAssured4.MaxLength = 7
		Me.txtFRDRiderSumAssured4.Name = "txtFRDRiderSumAssured4"
		Me.txtFRDRiderSumAssured4.Size = New System.Drawing.Size(90, 20)
		Me.txtFRDRiderSumAssured4.TabIndex = 31
		Me.txtFRDRiderSumAssured4.Text = "0"
		'
		'txtFRDRiderSumAssured3
		'
		Me.txtFRDRiderSumAssured3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderSumAssured3.Location = New System.Drawing.Point(214, 240)
		Me.txtFRDRiderSumAssured3.MaxLength = 7
		Me.txtFRDRiderSumAssured3.Name = "txtFRDRiderSumAssured3"
		Me.txtFRDRiderSumAssured3.Size = New System.Drawing.Size(90, 20)
		Me.txtFRDRiderSumAssured3.TabIndex = 27
		Me.txtFRDRiderSumAssured3.Text = "0"
		'
		'txtFRDRiderSumAssured2
		'
		Me.txtFRDRiderSumAssured2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderSumAssured2.Location = New System.Drawing.Point(214, 218)
		Me.txtFRDRiderSumAssured2.MaxLength = 7
		Me.txtFRDRiderSumAssured2.Name = "txtFRDRiderSumAssured2"
		Me.txtFRDRiderSumAssured2.Size = New System.Drawing.Size(90, 20)
		Me.txtFRDRiderSumAssured2.TabIndex = 23
		Me.txtFRDRiderSumAssured2.Text = "0"
		'
		'txtFRDRiderSumAssured1
		'
		Me.txtFRDRiderSumAssured1.BackColor = System.Drawing.SystemColors.Window
		Me.txtFRDRiderSumAssured1.Enabled = False
		Me.txtFRDRiderSumAssured1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFRDRiderSumAssured1.Location = New System.Drawing.Point(214, 196)
		Me.txtFRDRiderSumAssured1.MaxLength = 9
		Me.txtFRDRiderSumAssured1.Name = "txtFRDRiderSumAssured1"
		Me.txtFRDRiderSumAssured1.ReadOnly = True
		Me.txtFRDRiderSumAssured1.Size = New System.Drawing.Size(90, 20)
		Me.txtFRDRiderSumAssured1.TabIndex = 19
		Me.txtFRDRiderSumAssured1.Text = "0"
		'
		'lblFRDinfo1
		'
		Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
		Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 166)
		Me.lblFRDinfo1.Name = "lblFRDinfo1"
		Me.lblFRDinfo1.Size = New System.Drawing.Size(206, 30)
		Me.lblFRDinfo1.TabIndex = 14
		Me.lblFRDinfo1.Text = "Fund Allocation"
		Me.lblFRDinfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtPODSumAssured
		'
		Me.txtPODSumAssured.Location = New System.Drawing.Point(156, 94)
		Me.txtPODSumAssured.MaxLength = 9
		Me.txtPODSumAssured.Name = "txtPODSumAssured"
		Me.txtPODSumAssured.Size = New System.Drawing.Size(148, 20)
		Me.txtPODSumAssured.TabIndex = 7
		Me.txtPODSumAssured.Text = "225000"
		'
		'lblPODPolicyDate
		'
		Me.lblPODPolicyDate.Location = New System.Drawing.Point(6, 118)
		Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
		Me.lblPODPolicyDate.Size = New System.Drawing.Size(148, 20)
		Me.lblPODPolicyDate.TabIndex = 8
		Me.lblPODPolicyDate.Text = "Policy Commencement Date"
		'
		'lblPODSumAssured
		'
		Me.lblPODSumAssured.Location = New System.Drawing.Point(6, 96)
		Me.lblPODSumAssured.Name = "lblPODSumAssured"
		Me.lblPODSumAssured.Size = New System.Drawing.Size(148, 20)
		Me.lblPODSumAssured.TabIndex = 6
		Me.lblPODSumAssured.Text = "Sum Assured"
		'
		'btnGenerateEBI
		'
		Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
		Me.btnGenerateEBI.Location = New System.Drawing.Point(348, 602)
		Me.btnGenerateEBI.Name = "btnGenerateEBI"
		Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
		Me.btnGenerateEBI.TabIndex = 48
		Me.btnGenerateEBI.Text = "Generate EBI"
		'
		'btnGenerateQPE
		'
		Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
		Me.btnGenerateQPE.Location = New System.Drawing.Point(190, 602)
		Me.btnGenerateQPE.Name = "btnGenerateQPE"
		Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
		Me.btnGenerateQPE.TabIndex = 47
		Me.btnGenerateQPE.Text = "Generate InstaQuote"
		'
		'cmbPODTermofIllustration
		'
		Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(156, 138)
		Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
		Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(148, 21)
		Me.cmbPODTermofIllustration.TabIndex = 13
		'
		'cmbPODPaymentMode
		'
		Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPODPaymentMode.Location = New System.Drawing.Point(156, 50)
		Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
		Me.cmbPODPaymentMode.Size = New System.Drawing.Size(148, 21)
		Me.cmbPODPaymentMode.TabIndex = 3
		'
		'lblPODTermofIllustration
		'
		Me.lblPODTermofIllustration.Location = New System.Drawing.Point(6, 140)
		Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
		Me.lblPODTermofIllustration.Size = New System.Drawing.Size(148, 20)
		Me.lblPODTermofIllustration.TabIndex = 12
		Me.lblPODTermofIllustration.Text = "Term of Illustration"
		'
		'lblPODPaymentMode
		'
		Me.lblPODPaymentMode.Location = New System.Drawing.Point(6, 52)
		Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
		Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 20)
		Me.lblPODPaymentMode.TabIndex = 2
		Me.lblPODPaymentMode.Text = "Premium Frequency"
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
		Me.lblInfo.Text = "Northwind Assurance For ever Life RP (D04)"
		Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ForeverLife
		'
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.GPFEL)
		Me.Name = "ForeverLife"
		Me.Size = New System.Drawing.Size(764, 734)
		Me.GPFEL.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
