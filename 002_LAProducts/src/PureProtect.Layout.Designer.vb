Option Strict Off
Option Explicit On
Partial Public Class PureProtect
    Inherits LAProducts.Product
#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPLG = New System.Windows.Forms.GroupBox
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.txtPODRiderTerm3 = New System.Windows.Forms.TextBox
        Me.txtPODRiderTerm2 = New System.Windows.Forms.TextBox
        Me.txtPODRiderTerm1 = New System.Windows.Forms.TextBox
        Me.lblRiderTerm = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox
        Me.txtInterestAmt = New System.Windows.Forms.TextBox
        Me.txtSTAndEduCess = New System.Windows.Forms.TextBox
        Me.txtPremArrear = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtPremInst = New System.Windows.Forms.TextBox
        Me.txtWOP = New System.Windows.Forms.TextBox
        Me.txtADBRRider = New System.Windows.Forms.TextBox
        Me.txtLGROPPremInst = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPODRiderAmountCover2 = New System.Windows.Forms.TextBox
        Me.txtPODRiderAmountCover1 = New System.Windows.Forms.TextBox
        Me.cmbPODProductType = New System.Windows.Forms.ComboBox
        Me.lblPODProductType = New System.Windows.Forms.Label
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
        Me.cmbPODPCYear = New System.Windows.Forms.ComboBox
        Me.cmbPODPCMonth = New System.Windows.Forms.ComboBox
        Me.cmbPODPCDay = New System.Windows.Forms.ComboBox
        Me.chkPODRider3 = New System.Windows.Forms.CheckBox
        Me.chkPODRider2 = New System.Windows.Forms.CheckBox
        Me.chkPODRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.lblPODPolicyDate = New System.Windows.Forms.Label
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.GPLG.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPLG
        '
        Me.GPLG.BackColor = System.Drawing.Color.White
        Me.GPLG.Controls.Add(Me.ChkNRI)
        Me.GPLG.Controls.Add(Me.ChkPan)
        Me.GPLG.Controls.Add(Me.chkFrm60)
        Me.GPLG.Controls.Add(Me.txtPODRiderTerm3)
        Me.GPLG.Controls.Add(Me.txtPODRiderTerm2)
        Me.GPLG.Controls.Add(Me.txtPODRiderTerm1)
        Me.GPLG.Controls.Add(Me.lblRiderTerm)
        Me.GPLG.Controls.Add(Me.Label9)
        Me.GPLG.Controls.Add(Me.Label8)
        Me.GPLG.Controls.Add(Me.Label7)
        Me.GPLG.Controls.Add(Me.Label6)
        Me.GPLG.Controls.Add(Me.Label5)
        Me.GPLG.Controls.Add(Me.Label4)
        Me.GPLG.Controls.Add(Me.Label3)
        Me.GPLG.Controls.Add(Me.txtTotFirstPrem)
        Me.GPLG.Controls.Add(Me.txtInterestAmt)
        Me.GPLG.Controls.Add(Me.txtSTAndEduCess)
        Me.GPLG.Controls.Add(Me.txtPremArrear)
        Me.GPLG.Controls.Add(Me.txtEduCess)
        Me.GPLG.Controls.Add(Me.txtServiceTax)
        Me.GPLG.Controls.Add(Me.txtPremInst)
        Me.GPLG.Controls.Add(Me.txtWOP)
        Me.GPLG.Controls.Add(Me.txtADBRRider)
        Me.GPLG.Controls.Add(Me.txtLGROPPremInst)
        Me.GPLG.Controls.Add(Me.Label1)
        Me.GPLG.Controls.Add(Me.txtPODRiderAmountCover2)
        Me.GPLG.Controls.Add(Me.txtPODRiderAmountCover1)
        Me.GPLG.Controls.Add(Me.cmbPODProductType)
        Me.GPLG.Controls.Add(Me.lblPODProductType)
        Me.GPLG.Controls.Add(Me.lblPODECSCity)
        Me.GPLG.Controls.Add(Me.cmbPODECSCity)
        Me.GPLG.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPLG.Controls.Add(Me.lblPayModefpd)
        Me.GPLG.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPLG.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPLG.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPLG.Controls.Add(Me.btnDelete)
        Me.GPLG.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPLG.Controls.Add(Me.lblLAIncomeProof)
        Me.GPLG.Controls.Add(Me.txtLAMICRCode)
        Me.GPLG.Controls.Add(Me.txtLAPinCode)
        Me.GPLG.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPLG.Controls.Add(Me.cmbLAAddressProof)
        Me.GPLG.Controls.Add(Me.txtLAApplicationNo)
        Me.GPLG.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPLG.Controls.Add(Me.chkLAHtWt)
        Me.GPLG.Controls.Add(Me.lblLAMICRCode)
        Me.GPLG.Controls.Add(Me.lblLAPinCode)
        Me.GPLG.Controls.Add(Me.lblLAIdentityProof)
        Me.GPLG.Controls.Add(Me.lblLAAddressProof)
        Me.GPLG.Controls.Add(Me.lblLAApplicationNo)
        Me.GPLG.Controls.Add(Me.lblLAMain)
        Me.GPLG.Controls.Add(Me.cmbPODPCYear)
        Me.GPLG.Controls.Add(Me.cmbPODPCMonth)
        Me.GPLG.Controls.Add(Me.cmbPODPCDay)
        Me.GPLG.Controls.Add(Me.chkPODRider3)
        Me.GPLG.Controls.Add(Me.chkPODRider2)
        Me.GPLG.Controls.Add(Me.chkPODRider1)
        Me.GPLG.Controls.Add(Me.lblFRDinfo2)
        Me.GPLG.Controls.Add(Me.lblFRDinfo1)
        Me.GPLG.Controls.Add(Me.txtPODSumAssured)
        Me.GPLG.Controls.Add(Me.lblPODPolicyDate)
        Me.GPLG.Controls.Add(Me.lblPODSumAssured)
        Me.GPLG.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPLG.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPLG.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPLG.Controls.Add(Me.lblPODPaymentMode)
        Me.GPLG.Controls.Add(Me.btnGenerateEBI)
        Me.GPLG.Controls.Add(Me.btnGenerateQPE)
        Me.GPLG.Controls.Add(Me.lblPODInfoMain)
        Me.GPLG.Controls.Add(Me.lblInfo)
        Me.GPLG.Location = New System.Drawing.Point(0, -4)
        Me.GPLG.Name = "GPLG"
        Me.GPLG.Size = New System.Drawing.Size(764, 572)
        Me.GPLG.TabIndex = 0
        Me.GPLG.TabStop = False
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(576, 550)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(162, 15)
        Me.ChkNRI.TabIndex = 103
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(384, 550)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(58, 15)
        Me.ChkPan.TabIndex = 45
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(478, 550)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 46
        Me.chkFrm60.Text = "FORM60/61"
        '
        'txtPODRiderTerm3
        '
        Me.txtPODRiderTerm3.Location = New System.Drawing.Point(380, 256)
        Me.txtPODRiderTerm3.Name = "txtPODRiderTerm3"
        Me.txtPODRiderTerm3.ReadOnly = True
        Me.txtPODRiderTerm3.Size = New System.Drawing.Size(68, 20)
        Me.txtPODRiderTerm3.TabIndex = 102
        Me.txtPODRiderTerm3.TabStop = False
        Me.txtPODRiderTerm3.Text = "0"
        '
        'txtPODRiderTerm2
        '
        Me.txtPODRiderTerm2.Location = New System.Drawing.Point(380, 234)
        Me.txtPODRiderTerm2.Name = "txtPODRiderTerm2"
        Me.txtPODRiderTerm2.ReadOnly = True
        Me.txtPODRiderTerm2.Size = New System.Drawing.Size(68, 20)
        Me.txtPODRiderTerm2.TabIndex = 101
        Me.txtPODRiderTerm2.TabStop = False
        Me.txtPODRiderTerm2.Text = "0"
        '
        'txtPODRiderTerm1
        '
        Me.txtPODRiderTerm1.Location = New System.Drawing.Point(380, 212)
        Me.txtPODRiderTerm1.Name = "txtPODRiderTerm1"
        Me.txtPODRiderTerm1.ReadOnly = True
        Me.txtPODRiderTerm1.Size = New System.Drawing.Size(68, 20)
        Me.txtPODRiderTerm1.TabIndex = 100
        Me.txtPODRiderTerm1.TabStop = False
        Me.txtPODRiderTerm1.Text = "0"
        '
        'lblRiderTerm
        '
        Me.lblRiderTerm.BackColor = System.Drawing.Color.White
        Me.lblRiderTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRiderTerm.Location = New System.Drawing.Point(380, 192)
        Me.lblRiderTerm.Name = "lblRiderTerm"
        Me.lblRiderTerm.Size = New System.Drawing.Size(64, 14)
        Me.lblRiderTerm.TabIndex = 99
        Me.lblRiderTerm.Text = "Term"
        Me.lblRiderTerm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(312, 338)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 16)
        Me.Label9.TabIndex = 98
        Me.Label9.Text = "Premium Arrear"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(312, 398)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 16)
        Me.Label8.TabIndex = 97
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(312, 378)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "Interest Amt."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(312, 358)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 16)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "ST and  " & Product.labelCess & " Arrears"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(312, 318)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 16)
        Me.Label5.TabIndex = 94
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(312, 298)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 16)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(312, 280)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 92
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(464, 396)
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(92, 20)
        Me.txtTotFirstPrem.TabIndex = 57
        Me.txtTotFirstPrem.TabStop = False
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtInterestAmt
        '
        Me.txtInterestAmt.Location = New System.Drawing.Point(464, 376)
        Me.txtInterestAmt.Name = "txtInterestAmt"
        Me.txtInterestAmt.ReadOnly = True
        Me.txtInterestAmt.Size = New System.Drawing.Size(92, 20)
        Me.txtInterestAmt.TabIndex = 56
        Me.txtInterestAmt.TabStop = False
        Me.txtInterestAmt.Text = "0"
        '
        'txtSTAndEduCess
        '
        Me.txtSTAndEduCess.Location = New System.Drawing.Point(464, 356)
        Me.txtSTAndEduCess.Name = "txtSTAndEduCess"
        Me.txtSTAndEduCess.ReadOnly = True
        Me.txtSTAndEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtSTAndEduCess.TabIndex = 55
        Me.txtSTAndEduCess.TabStop = False
        Me.txtSTAndEduCess.Text = "0"
        '
        'txtPremArrear
        '
        Me.txtPremArrear.Location = New System.Drawing.Point(464, 336)
        Me.txtPremArrear.Name = "txtPremArrear"
        Me.txtPremArrear.ReadOnly = True
        Me.txtPremArrear.Size = New System.Drawing.Size(92, 20)
        Me.txtPremArrear.TabIndex = 54
        Me.txtPremArrear.TabStop = False
        Me.txtPremArrear.Text = "0"
        '
        'txtEduCess
        '
        Me.txtEduCess.Location = New System.Drawing.Point(464, 316)
        Me.txtEduCess.Name = "txtEduCess"
        Me.txtEduCess.ReadOnly = True
        Me.txtEduCess.Size = New System.Drawing.Size(92, 20)
        Me.txtEduCess.TabIndex = 53
        Me.txtEduCess.TabStop = False
        Me.txtEduCess.Text = "0"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.Location = New System.Drawing.Point(464, 296)
        Me.txtServiceTax.Name = "txtServiceTax"
        Me.txtServiceTax.ReadOnly = True
        Me.txtServiceTax.Size = New System.Drawing.Size(92, 20)
        Me.txtServiceTax.TabIndex = 52
        Me.txtServiceTax.TabStop = False
        Me.txtServiceTax.Text = "0"
        '
        'txtPremInst
        '
        Me.txtPremInst.Location = New System.Drawing.Point(464, 276)
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtPremInst.TabIndex = 51
        Me.txtPremInst.TabStop = False
        Me.txtPremInst.Text = "0"
        '
        'txtWOP
        '
        Me.txtWOP.Location = New System.Drawing.Point(464, 256)
        Me.txtWOP.Name = "txtWOP"
        Me.txtWOP.ReadOnly = True
        Me.txtWOP.Size = New System.Drawing.Size(92, 20)
        Me.txtWOP.TabIndex = 49
        Me.txtWOP.TabStop = False
        Me.txtWOP.Text = "0"
        '
        'txtADBRRider
        '
        Me.txtADBRRider.Location = New System.Drawing.Point(464, 236)
        Me.txtADBRRider.Name = "txtADBRRider"
        Me.txtADBRRider.ReadOnly = True
        Me.txtADBRRider.Size = New System.Drawing.Size(92, 20)
        Me.txtADBRRider.TabIndex = 48
        Me.txtADBRRider.TabStop = False
        Me.txtADBRRider.Text = "0"
        '
        'txtLGROPPremInst
        '
        Me.txtLGROPPremInst.Location = New System.Drawing.Point(464, 212)
        Me.txtLGROPPremInst.Name = "txtLGROPPremInst"
        Me.txtLGROPPremInst.ReadOnly = True
        Me.txtLGROPPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtLGROPPremInst.TabIndex = 47
        Me.txtLGROPPremInst.TabStop = False
        Me.txtLGROPPremInst.Text = "0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(472, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 14)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Premium Installment"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPODRiderAmountCover2
        '
        Me.txtPODRiderAmountCover2.Location = New System.Drawing.Point(276, 236)
        Me.txtPODRiderAmountCover2.Name = "txtPODRiderAmountCover2"
        Me.txtPODRiderAmountCover2.ReadOnly = True
        Me.txtPODRiderAmountCover2.Size = New System.Drawing.Size(92, 20)
        Me.txtPODRiderAmountCover2.TabIndex = 21
        Me.txtPODRiderAmountCover2.TabStop = False
        Me.txtPODRiderAmountCover2.Text = "0"
        '
        'txtPODRiderAmountCover1
        '
        Me.txtPODRiderAmountCover1.Location = New System.Drawing.Point(276, 214)
        Me.txtPODRiderAmountCover1.Name = "txtPODRiderAmountCover1"
        Me.txtPODRiderAmountCover1.ReadOnly = True
        Me.txtPODRiderAmountCover1.Size = New System.Drawing.Size(92, 20)
        Me.txtPODRiderAmountCover1.TabIndex = 19
        Me.txtPODRiderAmountCover1.TabStop = False
        Me.txtPODRiderAmountCover1.Text = "0"
        '
        'cmbPODProductType
        '
        Me.cmbPODProductType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODProductType.Enabled = False
        Me.cmbPODProductType.Items.AddRange(New Object() {"Pure Protect Classic ", "Pure Protect Elite"})
        Me.cmbPODProductType.Location = New System.Drawing.Point(158, 50)
        Me.cmbPODProductType.Name = "cmbPODProductType"
        Me.cmbPODProductType.Size = New System.Drawing.Size(146, 21)
        Me.cmbPODProductType.TabIndex = 2
        '
        'lblPODProductType
        '
        Me.lblPODProductType.Location = New System.Drawing.Point(8, 52)
        Me.lblPODProductType.Name = "lblPODProductType"
        Me.lblPODProductType.Size = New System.Drawing.Size(148, 16)
        Me.lblPODProductType.TabIndex = 2
        Me.lblPODProductType.Text = "Product Type"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(8, 98)
        Me.lblPODECSCity.Name = "lblPODECSCity"
        Me.lblPODECSCity.Size = New System.Drawing.Size(148, 16)
        Me.lblPODECSCity.TabIndex = 6
        Me.lblPODECSCity.Text = "ECS City"
        Me.lblPODECSCity.Visible = False
        '
        'cmbPODECSCity
        '
        Me.cmbPODECSCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODECSCity.ItemHeight = 13
        Me.cmbPODECSCity.Location = New System.Drawing.Point(158, 96)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(146, 21)
        Me.cmbPODECSCity.TabIndex = 7
        Me.cmbPODECSCity.Visible = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(493, 523)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 41
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(322, 527)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 40
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(219, 521)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 39
        TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(87, 517)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 38
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(595, 494)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 42
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(5, 523)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(70, 22)
        Me.btnDelete.TabIndex = 45
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(77, 491)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 33
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(5, 495)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 32
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(405, 497)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 35
        MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(545, 497)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 37
        PinCode = ""
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(535, 471)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(214, 21)
        Me.cmbLAIdentityProof.TabIndex = 31
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(287, 471)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(172, 21)
        Me.cmbLAAddressProof.TabIndex = 29
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(113, 469)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(62, 20)
        Me.txtLAApplicationNo.TabIndex = 27
        AppNo = ""
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(595, 524)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 44
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(595, 509)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 14)
        Me.chkLAHtWt.TabIndex = 43
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(241, 499)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 16)
        Me.lblLAMICRCode.TabIndex = 34
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(491, 497)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 20)
        Me.lblLAPinCode.TabIndex = 36
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(461, 475)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 30
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(177, 473)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 28
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(5, 471)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 26
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(5, 453)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 113)
        Me.lblLAMain.TabIndex = 25
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(250, 143)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCYear.TabIndex = 13
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(206, 143)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODPCMonth.TabIndex = 12
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODPCDay.Location = New System.Drawing.Point(158, 143)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODPCDay.TabIndex = 11
        '
        'chkPODRider3
        '
        Me.chkPODRider3.Location = New System.Drawing.Point(8, 256)
        Me.chkPODRider3.Name = "chkPODRider3"
        Me.chkPODRider3.Size = New System.Drawing.Size(212, 20)
        Me.chkPODRider3.TabIndex = 22
        Me.chkPODRider3.Text = "Waiver of Premium"
        '
        'chkPODRider2
        '
        Me.chkPODRider2.Location = New System.Drawing.Point(8, 236)
        Me.chkPODRider2.Name = "chkPODRider2"
        Me.chkPODRider2.Size = New System.Drawing.Size(248, 20)
        Me.chkPODRider2.TabIndex = 20
        Me.chkPODRider2.Text = "Accidental Death and Disability Benefit Rider"
        '
        'chkPODRider1
        '
        Me.chkPODRider1.Checked = True
        Me.chkPODRider1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPODRider1.Enabled = False
        Me.chkPODRider1.Location = New System.Drawing.Point(8, 214)
        Me.chkPODRider1.Name = "chkPODRider1"
        Me.chkPODRider1.Size = New System.Drawing.Size(212, 20)
        Me.chkPODRider1.TabIndex = 18
        Me.chkPODRider1.Text = "Pure Protect WROP"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(276, 193)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(90, 14)
        Me.lblFRDinfo2.TabIndex = 17
        Me.lblFRDinfo2.Text = "Amount of Cover"
        Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(8, 193)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(212, 14)
        Me.lblFRDinfo1.TabIndex = 16
        Me.lblFRDinfo1.Text = "Product/ Rider Details"
        Me.lblFRDinfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Location = New System.Drawing.Point(158, 120)
        Me.txtPODSumAssured.MaxLength = 9
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(144, 20)
        Me.txtPODSumAssured.TabIndex = 9
        Me.txtPODSumAssured.Text = ""
        '
        'lblPODPolicyDate
        '
        Me.lblPODPolicyDate.Location = New System.Drawing.Point(8, 145)
        Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
        Me.lblPODPolicyDate.Size = New System.Drawing.Size(148, 16)
        Me.lblPODPolicyDate.TabIndex = 10
        Me.lblPODPolicyDate.Text = "Policy Commencement Date"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(8, 122)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(148, 16)
        Me.lblPODSumAssured.TabIndex = 8
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(158, 166)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODTermofIllustration.TabIndex = 15
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(158, 73)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(146, 21)
        Me.cmbPODPaymentMode.TabIndex = 5
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(8, 168)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(148, 16)
        Me.lblPODTermofIllustration.TabIndex = 14
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(8, 75)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 16)
        Me.lblPODPaymentMode.TabIndex = 4
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(348, 421)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 24
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(190, 421)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 23
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 30)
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
        Me.lblInfo.Size = New System.Drawing.Size(752, 18)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Renridor Protect Classic (T20)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PureProtect
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPLG)
        Me.Name = "PureProtect"
        Me.Size = New System.Drawing.Size(764, 568)
        Me.GPLG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


#End Region

End Class
