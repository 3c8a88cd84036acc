Partial Public Class GSIPLakhpati
    Inherits LAProducts.Product

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPSNP = New System.Windows.Forms.GroupBox
        Me.txtMaturity = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtSTCess = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtAnnualPremium = New System.Windows.Forms.TextBox
        Me.txtPODTerm = New System.Windows.Forms.TextBox
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtSnPPremInst = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtPremInst = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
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
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblFRDinfo4 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageAge1 = New System.Windows.Forms.TextBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageTerm1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.txtFRDRiderSumAssured1 = New System.Windows.Forms.TextBox
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.cmbPODPPT = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPSNP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNP
        '
        Me.GPSNP.BackColor = System.Drawing.Color.White
        Me.GPSNP.Controls.Add(Me.ChkNRI)
        Me.GPSNP.Controls.Add(Me.txtMaturity)
        Me.GPSNP.Controls.Add(Me.Label2)
        Me.GPSNP.Controls.Add(Me.ChkPan)
        Me.GPSNP.Controls.Add(Me.chkFrm60)
        Me.GPSNP.Controls.Add(Me.Label14)
        Me.GPSNP.Controls.Add(Me.txtSTCess)
        Me.GPSNP.Controls.Add(Me.Label13)
        Me.GPSNP.Controls.Add(Me.txtAnnualPremium)
        Me.GPSNP.Controls.Add(Me.txtPODTerm)
        Me.GPSNP.Controls.Add(Me.txtPODModalPremium)
        Me.GPSNP.Controls.Add(Me.Label12)
        Me.GPSNP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSNP.Controls.Add(Me.Label10)
        Me.GPSNP.Controls.Add(Me.txtSnPPremInst)
        Me.GPSNP.Controls.Add(Me.Label8)
        Me.GPSNP.Controls.Add(Me.Label5)
        Me.GPSNP.Controls.Add(Me.Label4)
        Me.GPSNP.Controls.Add(Me.Label3)
        Me.GPSNP.Controls.Add(Me.txtTotFirstPrem)
        Me.GPSNP.Controls.Add(Me.txtEduCess)
        Me.GPSNP.Controls.Add(Me.txtServiceTax)
        Me.GPSNP.Controls.Add(Me.txtPremInst)
        Me.GPSNP.Controls.Add(Me.Label1)
        Me.GPSNP.Controls.Add(Me.lblPODECSCity)
        Me.GPSNP.Controls.Add(Me.cmbPODECSCity)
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
        Me.GPSNP.Controls.Add(Me.txtPODSumAssured)
        Me.GPSNP.Controls.Add(Me.lblPODSumAssured)
        Me.GPSNP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPSNP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.lblFRDinfo4)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageAge1)
        Me.GPSNP.Controls.Add(Me.chkFRDRider1)
        Me.GPSNP.Controls.Add(Me.lblFRDinfo3)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderCoverageTerm1)
        Me.GPSNP.Controls.Add(Me.lblFRDinfo2)
        Me.GPSNP.Controls.Add(Me.txtFRDRiderSumAssured1)
        Me.GPSNP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNP.Controls.Add(Me.lblInfo)
        Me.GPSNP.Controls.Add(Me.cmbPODPPT)
        Me.GPSNP.Controls.Add(Me.Label11)
        Me.GPSNP.Location = New System.Drawing.Point(-2, -4)
        Me.GPSNP.Name = "GPSNP"
        Me.GPSNP.Size = New System.Drawing.Size(764, 572)
        Me.GPSNP.TabIndex = 0
        Me.GPSNP.TabStop = False
        '
        'txtMaturity
        '
        Me.txtMaturity.Location = New System.Drawing.Point(160, 104)
        Me.txtMaturity.MaxLength = 8
        Me.txtMaturity.Name = "txtMaturity"
        Me.txtMaturity.Size = New System.Drawing.Size(146, 20)
        Me.txtMaturity.TabIndex = 130
        Me.txtMaturity.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 129
        Me.Label2.Text = "Desired Fund Value"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(384, 536)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 56
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(496, 536)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 57
        Me.chkFrm60.Text = "FORM60/61"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(312, 320)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(140, 20)
        Me.Label14.TabIndex = 128
        Me.Label14.Text = "Total ST and " & Product.labelCess & ""
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSTCess
        '
        Me.txtSTCess.Enabled = False
        Me.txtSTCess.Location = New System.Drawing.Point(458, 320)
        Me.txtSTCess.Name = "txtSTCess"
        Me.txtSTCess.ReadOnly = True
        Me.txtSTCess.Size = New System.Drawing.Size(92, 20)
        Me.txtSTCess.TabIndex = 127
        Me.txtSTCess.TabStop = False
        Me.txtSTCess.Text = "0"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(312, 224)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 20)
        Me.Label13.TabIndex = 126
        Me.Label13.Text = "Annual Premium"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAnnualPremium
        '
        Me.txtAnnualPremium.Enabled = False
        Me.txtAnnualPremium.Location = New System.Drawing.Point(458, 224)
        Me.txtAnnualPremium.Name = "txtAnnualPremium"
        Me.txtAnnualPremium.ReadOnly = True
        Me.txtAnnualPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtAnnualPremium.TabIndex = 125
        Me.txtAnnualPremium.TabStop = False
        Me.txtAnnualPremium.Text = "0"
        '
        'txtPODTerm
        '
        Me.txtPODTerm.Location = New System.Drawing.Point(472, 80)
        Me.txtPODTerm.MaxLength = 8
        Me.txtPODTerm.Name = "txtPODTerm"
        Me.txtPODTerm.ReadOnly = True
        Me.txtPODTerm.Size = New System.Drawing.Size(64, 20)
        Me.txtPODTerm.TabIndex = 124
        Me.txtPODTerm.Text = ""
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Location = New System.Drawing.Point(160, 128)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.ReadOnly = True
        Me.txtPODModalPremium.Size = New System.Drawing.Size(146, 20)
        Me.txtPODModalPremium.TabIndex = 123
        Me.txtPODModalPremium.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 128)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(148, 20)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "Modal Premium"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(472, 128)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(96, 21)
        Me.cmbSalesChannel.TabIndex = 121
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(320, 128)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 20)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "Sales Channel"
        '
        'txtSnPPremInst
        '
        Me.txtSnPPremInst.Enabled = False
        Me.txtSnPPremInst.Location = New System.Drawing.Point(458, 192)
        Me.txtSnPPremInst.Name = "txtSnPPremInst"
        Me.txtSnPPremInst.ReadOnly = True
        Me.txtSnPPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtSnPPremInst.TabIndex = 119
        Me.txtSnPPremInst.TabStop = False
        Me.txtSnPPremInst.Text = "0"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(312, 344)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(312, 296)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(312, 272)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 113
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(312, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.Enabled = False
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(458, 344)
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(92, 20)
        Me.txtTotFirstPrem.TabIndex = 110
        Me.txtTotFirstPrem.TabStop = False
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtEduCess
        '
        Me.txtEduCess.Enabled = False
        Me.txtEduCess.Location = New System.Drawing.Point(458, 296)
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
        Me.txtServiceTax.Location = New System.Drawing.Point(458, 272)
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
        Me.txtPremInst.Location = New System.Drawing.Point(458, 248)
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(92, 20)
        Me.txtPremInst.TabIndex = 104
        Me.txtPremInst.TabStop = False
        Me.txtPremInst.Text = "0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(460, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, Me.iRowsPerPage_GSIP)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Premium Installment"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(320, 56)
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
        Me.cmbPODECSCity.Location = New System.Drawing.Point(472, 56)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(496, 480)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(320, 480)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 480)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 472)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(600, 448)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(8, 480)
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
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 448)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 448)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 456)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 46
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(544, 456)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 424)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(288, 424)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 424)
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
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(600, 488)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(600, 472)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(240, 456)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 456)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(464, 424)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 424)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(8, 424)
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
        Me.lblLAMain.Location = New System.Drawing.Point(8, 408)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 152)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/FS" & _
        "Cs/UMs)"
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Enabled = False
        Me.txtPODSumAssured.Location = New System.Drawing.Point(472, 104)
        Me.txtPODSumAssured.MaxLength = 8
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.ReadOnly = True
        Me.txtPODSumAssured.Size = New System.Drawing.Size(146, 20)
        Me.txtPODSumAssured.TabIndex = 7
        Me.txtPODSumAssured.TabStop = False
        Me.txtPODSumAssured.Text = ""
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(320, 104)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(148, 20)
        Me.lblPODSumAssured.TabIndex = 6
        Me.lblPODSumAssured.Text = "Sum Assured"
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
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(320, 80)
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
        Me.lblPODPaymentMode.Text = "Premium Payment Mode"
        '
        'lblFRDinfo4
        '
        Me.lblFRDinfo4.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo4.Location = New System.Drawing.Point(388, 160)
        Me.lblFRDinfo4.Name = "lblFRDinfo4"
        Me.lblFRDinfo4.Size = New System.Drawing.Size(68, Me.iRowsPerPage_GSIP)
        Me.lblFRDinfo4.TabIndex = 17
        Me.lblFRDinfo4.Text = "Coverage Till Age"
        Me.lblFRDinfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageAge1
        '
        Me.txtFRDRiderCoverageAge1.Enabled = False
        Me.txtFRDRiderCoverageAge1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge1.Location = New System.Drawing.Point(388, 192)
        Me.txtFRDRiderCoverageAge1.MaxLength = 2
        Me.txtFRDRiderCoverageAge1.Name = "txtFRDRiderCoverageAge1"
        Me.txtFRDRiderCoverageAge1.ReadOnly = True
        Me.txtFRDRiderCoverageAge1.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageAge1.TabIndex = 21
        Me.txtFRDRiderCoverageAge1.TabStop = False
        Me.txtFRDRiderCoverageAge1.Text = "0"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.Checked = True
        Me.chkFRDRider1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFRDRider1.Enabled = False
        Me.chkFRDRider1.Location = New System.Drawing.Point(10, 192)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(206, 20)
        Me.chkFRDRider1.TabIndex = 18
        Me.chkFRDRider1.Text = "Guaranteed Savings Insurance Plan"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(316, 160)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(68, Me.iRowsPerPage_GSIP)
        Me.lblFRDinfo3.TabIndex = 16
        Me.lblFRDinfo3.Text = "Coverage Term"
        Me.lblFRDinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageTerm1
        '
        Me.txtFRDRiderCoverageTerm1.Enabled = False
        Me.txtFRDRiderCoverageTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm1.Location = New System.Drawing.Point(316, 192)
        Me.txtFRDRiderCoverageTerm1.MaxLength = 2
        Me.txtFRDRiderCoverageTerm1.Name = "txtFRDRiderCoverageTerm1"
        Me.txtFRDRiderCoverageTerm1.ReadOnly = True
        Me.txtFRDRiderCoverageTerm1.Size = New System.Drawing.Size(68, 20)
        Me.txtFRDRiderCoverageTerm1.TabIndex = 20
        Me.txtFRDRiderCoverageTerm1.TabStop = False
        Me.txtFRDRiderCoverageTerm1.Text = "0"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(222, 160)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(90, Me.iRowsPerPage_GSIP)
        Me.lblFRDinfo2.TabIndex = 15
        Me.lblFRDinfo2.Text = "Sum Assured"
        Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderSumAssured1
        '
        Me.txtFRDRiderSumAssured1.Enabled = False
        Me.txtFRDRiderSumAssured1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured1.Location = New System.Drawing.Point(220, 192)
        Me.txtFRDRiderSumAssured1.MaxLength = 8
        Me.txtFRDRiderSumAssured1.Name = "txtFRDRiderSumAssured1"
        Me.txtFRDRiderSumAssured1.ReadOnly = True
        Me.txtFRDRiderSumAssured1.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured1.TabIndex = 19
        Me.txtFRDRiderSumAssured1.TabStop = False
        Me.txtFRDRiderSumAssured1.Text = "0"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(392, 376)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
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
        Me.lblInfo.Location = New System.Drawing.Point(240, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(512, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Prudential Lakhpati Solution"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPODPPT
        '
        Me.cmbPODPPT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPPT.Items.AddRange(New Object() {"7", "10"})
        Me.cmbPODPPT.Location = New System.Drawing.Point(160, 80)
        Me.cmbPODPPT.Name = "cmbPODPPT"
        Me.cmbPODPPT.Size = New System.Drawing.Size(96, 21)
        Me.cmbPODPPT.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 20)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Premium Payment Term"
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(592, 536)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(168, 15)
        Me.ChkNRI.TabIndex = 131
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'GSIPLakhpati
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSNP)
        Me.Name = "GSIPLakhpati"
        Me.Size = New System.Drawing.Size(764, 552)
        Me.GPSNP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
