Option Strict Off
Option Explicit On 

Partial Public Class CashBak
    Inherits Product
#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPCC = New System.Windows.Forms.GroupBox
        Me.ChkPan = New System.Windows.Forms.CheckBox
        Me.chkFrm60 = New System.Windows.Forms.CheckBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTotFirstPrem = New System.Windows.Forms.TextBox
        Me.txtInterestAmt = New System.Windows.Forms.TextBox
        Me.txtStdEduCessArrears = New System.Windows.Forms.TextBox
        Me.txtPremArrear = New System.Windows.Forms.TextBox
        Me.txtServiceTax = New System.Windows.Forms.TextBox
        Me.txtEduCess = New System.Windows.Forms.TextBox
        Me.txtPremInst = New System.Windows.Forms.TextBox
        Me.txtNSAPExtra = New System.Windows.Forms.TextBox
        Me.txtCIR = New System.Windows.Forms.TextBox
        Me.txtABR = New System.Windows.Forms.TextBox
        Me.txtADBR = New System.Windows.Forms.TextBox
        Me.txtCashBakPremInst = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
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
        Me.txtFRDRiderSumAssured4 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo4 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageAge4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageAge1 = New System.Windows.Forms.TextBox
        Me.chkFRDRider4 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider3 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.txtFRDRiderCoverageTerm4 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderCoverageTerm1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.txtFRDRiderSumAssured3 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSumAssured1 = New System.Windows.Forms.TextBox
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
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.GPCC.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPCC
        '
        Me.GPCC.BackColor = System.Drawing.Color.White
        Me.GPCC.Controls.Add(Me.ChkNRI)
        Me.GPCC.Controls.Add(Me.ChkPan)
        Me.GPCC.Controls.Add(Me.chkFrm60)
        Me.GPCC.Controls.Add(Me.cmbSalesChannel)
        Me.GPCC.Controls.Add(Me.Label10)
        Me.GPCC.Controls.Add(Me.txtTotFirstPrem)
        Me.GPCC.Controls.Add(Me.txtInterestAmt)
        Me.GPCC.Controls.Add(Me.txtStdEduCessArrears)
        Me.GPCC.Controls.Add(Me.txtPremArrear)
        Me.GPCC.Controls.Add(Me.txtServiceTax)
        Me.GPCC.Controls.Add(Me.txtEduCess)
        Me.GPCC.Controls.Add(Me.txtPremInst)
        Me.GPCC.Controls.Add(Me.txtNSAPExtra)
        Me.GPCC.Controls.Add(Me.txtCIR)
        Me.GPCC.Controls.Add(Me.txtABR)
        Me.GPCC.Controls.Add(Me.txtADBR)
        Me.GPCC.Controls.Add(Me.txtCashBakPremInst)
        Me.GPCC.Controls.Add(Me.Label1)
        Me.GPCC.Controls.Add(Me.Label9)
        Me.GPCC.Controls.Add(Me.Label8)
        Me.GPCC.Controls.Add(Me.Label7)
        Me.GPCC.Controls.Add(Me.Label6)
        Me.GPCC.Controls.Add(Me.Label5)
        Me.GPCC.Controls.Add(Me.Label4)
        Me.GPCC.Controls.Add(Me.Label3)
        Me.GPCC.Controls.Add(Me.Label2)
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
        Me.GPCC.Controls.Add(Me.cmbPODPCYear)
        Me.GPCC.Controls.Add(Me.cmbPODPCMonth)
        Me.GPCC.Controls.Add(Me.cmbPODPCDay)
        Me.GPCC.Controls.Add(Me.txtFRDRiderSumAssured4)
        Me.GPCC.Controls.Add(Me.lblFRDinfo4)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageAge4)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageAge3)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageAge2)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageAge1)
        Me.GPCC.Controls.Add(Me.chkFRDRider4)
        Me.GPCC.Controls.Add(Me.chkFRDRider3)
        Me.GPCC.Controls.Add(Me.chkFRDRider2)
        Me.GPCC.Controls.Add(Me.chkFRDRider1)
        Me.GPCC.Controls.Add(Me.lblFRDinfo3)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageTerm4)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageTerm3)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageTerm2)
        Me.GPCC.Controls.Add(Me.txtFRDRiderCoverageTerm1)
        Me.GPCC.Controls.Add(Me.lblFRDinfo2)
        Me.GPCC.Controls.Add(Me.txtFRDRiderSumAssured3)
        Me.GPCC.Controls.Add(Me.txtFRDRiderSumAssured2)
        Me.GPCC.Controls.Add(Me.txtFRDRiderSumAssured1)
        Me.GPCC.Controls.Add(Me.lblFRDinfo1)
        Me.GPCC.Controls.Add(Me.txtPODSumAssured)
        Me.GPCC.Controls.Add(Me.lblPODPolicyDate)
        Me.GPCC.Controls.Add(Me.lblPODSumAssured)
        Me.GPCC.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPCC.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPCC.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPCC.Controls.Add(Me.lblPODPaymentMode)
        Me.GPCC.Controls.Add(Me.btnGenerateEBI)
        Me.GPCC.Controls.Add(Me.btnGenerateQPE)
        Me.GPCC.Controls.Add(Me.lblPODInfoMain)
        Me.GPCC.Controls.Add(Me.lblInfo)
        Me.GPCC.Location = New System.Drawing.Point(0, -4)
        Me.GPCC.Name = "GPCC"
        Me.GPCC.Size = New System.Drawing.Size(764, 634)
        Me.GPCC.TabIndex = 0
        Me.GPCC.TabStop = False
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(392, 614)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(52, 15)
        Me.ChkPan.TabIndex = 56
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(470, 614)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 57
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(156, 72)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(148, 21)
        Me.cmbSalesChannel.TabIndex = 126
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 72)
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
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(448, 446)
        Me.txtTotFirstPrem.MaxLength = 2
        Me.txtTotFirstPrem.Name = "txtTotFirstPrem"
        Me.txtTotFirstPrem.ReadOnly = True
        Me.txtTotFirstPrem.Size = New System.Drawing.Size(70, 20)
        Me.txtTotFirstPrem.TabIndex = 124
        Me.txtTotFirstPrem.Text = "0"
        '
        'txtInterestAmt
        '
        Me.txtInterestAmt.BackColor = System.Drawing.SystemColors.Window
        Me.txtInterestAmt.Enabled = False
        Me.txtInterestAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInterestAmt.Location = New System.Drawing.Point(448, 424)
        Me.txtInterestAmt.MaxLength = 2
        Me.txtInterestAmt.Name = "txtInterestAmt"
        Me.txtInterestAmt.ReadOnly = True
        Me.txtInterestAmt.Size = New System.Drawing.Size(70, 20)
        Me.txtInterestAmt.TabIndex = 123
        Me.txtInterestAmt.Text = "0"
        '
        'txtStdEduCessArrears
        '
        Me.txtStdEduCessArrears.BackColor = System.Drawing.SystemColors.Window
        Me.txtStdEduCessArrears.Enabled = False
        Me.txtStdEduCessArrears.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStdEduCessArrears.Location = New System.Drawing.Point(448, 402)
        Me.txtStdEduCessArrears.MaxLength = 2
        Me.txtStdEduCessArrears.Name = "txtStdEduCessArrears"
        Me.txtStdEduCessArrears.ReadOnly = True
        Me.txtStdEduCessArrears.Size = New System.Drawing.Size(70, 20)
        Me.txtStdEduCessArrears.TabIndex = 122
        Me.txtStdEduCessArrears.Text = "0"
        '
        'txtPremArrear
        '
        Me.txtPremArrear.BackColor = System.Drawing.SystemColors.Window
        Me.txtPremArrear.Enabled = False
        Me.txtPremArrear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPremArrear.Location = New System.Drawing.Point(448, 380)
        Me.txtPremArrear.MaxLength = 2
        Me.txtPremArrear.Name = "txtPremArrear"
        Me.txtPremArrear.ReadOnly = True
        Me.txtPremArrear.Size = New System.Drawing.Size(70, 20)
        Me.txtPremArrear.TabIndex = 121
        Me.txtPremArrear.Text = "0"
        '
        'txtServiceTax
        '
        Me.txtServiceTax.BackColor = System.Drawing.SystemColors.Window
        Me.txtServiceTax.Enabled = False
        Me.txtServiceTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServiceTax.Location = New System.Drawing.Point(448, 336)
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
        Me.txtEduCess.Location = New System.Drawing.Point(448, 358)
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
        Me.txtPremInst.Location = New System.Drawing.Point(448, 314)
        Me.txtPremInst.MaxLength = 2
        Me.txtPremInst.Name = "txtPremInst"
        Me.txtPremInst.ReadOnly = True
        Me.txtPremInst.Size = New System.Drawing.Size(70, 20)
        Me.txtPremInst.TabIndex = 118
        Me.txtPremInst.Text = "0"
        '
        'txtNSAPExtra
        '
        Me.txtNSAPExtra.BackColor = System.Drawing.SystemColors.Window
        Me.txtNSAPExtra.Enabled = False
        Me.txtNSAPExtra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNSAPExtra.Location = New System.Drawing.Point(448, 292)
        Me.txtNSAPExtra.MaxLength = 2
        Me.txtNSAPExtra.Name = "txtNSAPExtra"
        Me.txtNSAPExtra.ReadOnly = True
        Me.txtNSAPExtra.Size = New System.Drawing.Size(70, 20)
        Me.txtNSAPExtra.TabIndex = 117
        Me.txtNSAPExtra.Text = "0"
        '
        'txtCIR
        '
        Me.txtCIR.BackColor = System.Drawing.SystemColors.Window
        Me.txtCIR.Enabled = False
        Me.txtCIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCIR.Location = New System.Drawing.Point(448, 270)
        Me.txtCIR.MaxLength = 2
        Me.txtCIR.Name = "txtCIR"
        Me.txtCIR.ReadOnly = True
        Me.txtCIR.Size = New System.Drawing.Size(70, 20)
        Me.txtCIR.TabIndex = 116
        Me.txtCIR.Text = "0"
        '
        'txtABR
        '
        Me.txtABR.BackColor = System.Drawing.SystemColors.Window
        Me.txtABR.Enabled = False
        Me.txtABR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtABR.Location = New System.Drawing.Point(448, 248)
        Me.txtABR.MaxLength = 2
        Me.txtABR.Name = "txtABR"
        Me.txtABR.ReadOnly = True
        Me.txtABR.Size = New System.Drawing.Size(70, 20)
        Me.txtABR.TabIndex = 115
        Me.txtABR.Text = "0"
        '
        'txtADBR
        '
        Me.txtADBR.BackColor = System.Drawing.SystemColors.Window
        Me.txtADBR.Enabled = False
        Me.txtADBR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtADBR.Location = New System.Drawing.Point(448, 226)
        Me.txtADBR.MaxLength = 2
        Me.txtADBR.Name = "txtADBR"
        Me.txtADBR.ReadOnly = True
        Me.txtADBR.Size = New System.Drawing.Size(70, 20)
        Me.txtADBR.TabIndex = 114
        Me.txtADBR.Text = "0"
        '
        'txtCashBakPremInst
        '
        Me.txtCashBakPremInst.BackColor = System.Drawing.SystemColors.Window
        Me.txtCashBakPremInst.Enabled = False
        Me.txtCashBakPremInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCashBakPremInst.Location = New System.Drawing.Point(448, 204)
        Me.txtCashBakPremInst.MaxLength = 2
        Me.txtCashBakPremInst.Name = "txtCashBakPremInst"
        Me.txtCashBakPremInst.ReadOnly = True
        Me.txtCashBakPremInst.Size = New System.Drawing.Size(70, 20)
        Me.txtCashBakPremInst.TabIndex = 113
        Me.txtCashBakPremInst.Text = "0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(450, 172)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 30)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "Premium Installment"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(308, 380)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 20)
        Me.Label9.TabIndex = 106
        Me.Label9.Text = "Premium Arrear"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(308, 446)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 105
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(308, 424)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 20)
        Me.Label7.TabIndex = 104
        Me.Label7.Text = "Interest Amt."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(308, 402)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 103
        Me.Label6.Text = "ST and  " & Product.labelCess & " Arrears"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(308, 358)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(308, 336)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(308, 314)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 100
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(308, 292)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "Non-Std. Age Proof  Extra"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(308, 96)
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
        Me.cmbPODECSCity.Location = New System.Drawing.Point(456, 96)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(490, 576)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(330, 576)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 16)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(228, 576)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(96, 576)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 28)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(596, 550)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(11, 576)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 22)
        Me.btnDelete.TabIndex = 56
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(80, 550)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 550)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 21)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(408, 550)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(76, 20)
        Me.txtLAMICRCode.TabIndex = 46
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(540, 550)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(550, 524)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(304, 524)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(116, 524)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(66, 20)
        Me.txtLAApplicationNo.TabIndex = 38
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(596, 586)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 14)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(596, 570)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 12)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(244, 550)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(486, 550)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(54, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(480, 524)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(188, 524)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(6, 524)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(112, 18)
        Me.lblLAApplicationNo.TabIndex = 37
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(6, 502)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 134)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'cmbPODPCYear
        '
        Me.cmbPODPCYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCYear.Location = New System.Drawing.Point(248, 120)
        Me.cmbPODPCYear.Name = "cmbPODPCYear"
        Me.cmbPODPCYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODPCYear.TabIndex = 11
        '
        'cmbPODPCMonth
        '
        Me.cmbPODPCMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODPCMonth.Location = New System.Drawing.Point(204, 120)
        Me.cmbPODPCMonth.Name = "cmbPODPCMonth"
        Me.cmbPODPCMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODPCMonth.TabIndex = 10
        '
        'cmbPODPCDay
        '
        Me.cmbPODPCDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPCDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODPCDay.Location = New System.Drawing.Point(156, 120)
        Me.cmbPODPCDay.Name = "cmbPODPCDay"
        Me.cmbPODPCDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODPCDay.TabIndex = 9
        '
        'txtFRDRiderSumAssured4
        '
        Me.txtFRDRiderSumAssured4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured4.Location = New System.Drawing.Point(222, 270)
        Me.txtFRDRiderSumAssured4.MaxLength = 8
        Me.txtFRDRiderSumAssured4.Name = "txtFRDRiderSumAssured4"
        Me.txtFRDRiderSumAssured4.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured4.TabIndex = 31
        Me.txtFRDRiderSumAssured4.TabStop = False
        Me.txtFRDRiderSumAssured4.Text = "0"
        '
        'lblFRDinfo4
        '
        Me.lblFRDinfo4.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo4.Location = New System.Drawing.Point(382, 172)
        Me.lblFRDinfo4.Name = "lblFRDinfo4"
        Me.lblFRDinfo4.Size = New System.Drawing.Size(66, 30)
        Me.lblFRDinfo4.TabIndex = 17
        Me.lblFRDinfo4.Text = "Coverage Till Age"
        Me.lblFRDinfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageAge4
        '
        Me.txtFRDRiderCoverageAge4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge4.Location = New System.Drawing.Point(382, 270)
        Me.txtFRDRiderCoverageAge4.MaxLength = 2
        Me.txtFRDRiderCoverageAge4.Name = "txtFRDRiderCoverageAge4"
        Me.txtFRDRiderCoverageAge4.ReadOnly = True
        Me.txtFRDRiderCoverageAge4.Size = New System.Drawing.Size(66, 20)
        Me.txtFRDRiderCoverageAge4.TabIndex = 33
        Me.txtFRDRiderCoverageAge4.TabStop = False
        Me.txtFRDRiderCoverageAge4.Text = "0"
        '
        'txtFRDRiderCoverageAge3
        '
        Me.txtFRDRiderCoverageAge3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge3.Location = New System.Drawing.Point(382, 248)
        Me.txtFRDRiderCoverageAge3.MaxLength = 2
        Me.txtFRDRiderCoverageAge3.Name = "txtFRDRiderCoverageAge3"
        Me.txtFRDRiderCoverageAge3.ReadOnly = True
        Me.txtFRDRiderCoverageAge3.Size = New System.Drawing.Size(66, 20)
        Me.txtFRDRiderCoverageAge3.TabIndex = 29
        Me.txtFRDRiderCoverageAge3.TabStop = False
        Me.txtFRDRiderCoverageAge3.Text = "0"
        '
        'txtFRDRiderCoverageAge2
        '
        Me.txtFRDRiderCoverageAge2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge2.Location = New System.Drawing.Point(382, 226)
        Me.txtFRDRiderCoverageAge2.MaxLength = 2
        Me.txtFRDRiderCoverageAge2.Name = "txtFRDRiderCoverageAge2"
        Me.txtFRDRiderCoverageAge2.ReadOnly = True
        Me.txtFRDRiderCoverageAge2.Size = New System.Drawing.Size(66, 20)
        Me.txtFRDRiderCoverageAge2.TabIndex = 25
        Me.txtFRDRiderCoverageAge2.TabStop = False
        Me.txtFRDRiderCoverageAge2.Text = "0"
        '
        'txtFRDRiderCoverageAge1
        '
        Me.txtFRDRiderCoverageAge1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageAge1.Location = New System.Drawing.Point(382, 204)
        Me.txtFRDRiderCoverageAge1.MaxLength = 2
        Me.txtFRDRiderCoverageAge1.Name = "txtFRDRiderCoverageAge1"
        Me.txtFRDRiderCoverageAge1.ReadOnly = True
        Me.txtFRDRiderCoverageAge1.Size = New System.Drawing.Size(66, 20)
        Me.txtFRDRiderCoverageAge1.TabIndex = 21
        Me.txtFRDRiderCoverageAge1.TabStop = False
        Me.txtFRDRiderCoverageAge1.Text = "0"
        '
        'chkFRDRider4
        '
        Me.chkFRDRider4.Location = New System.Drawing.Point(6, 270)
        Me.chkFRDRider4.Name = "chkFRDRider4"
        Me.chkFRDRider4.Size = New System.Drawing.Size(212, 20)
        Me.chkFRDRider4.TabIndex = 30
        Me.chkFRDRider4.Text = "Critical Illness Rider"
        '
        'chkFRDRider3
        '
        Me.chkFRDRider3.Location = New System.Drawing.Point(6, 248)
        Me.chkFRDRider3.Name = "chkFRDRider3"
        Me.chkFRDRider3.Size = New System.Drawing.Size(212, 20)
        Me.chkFRDRider3.TabIndex = 26
        Me.chkFRDRider3.Text = "Accident Benefit Rider"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.Location = New System.Drawing.Point(6, 226)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(212, 20)
        Me.chkFRDRider2.TabIndex = 22
        Me.chkFRDRider2.Text = "Accident and Disability Benefit Rider"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.Checked = True
        Me.chkFRDRider1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFRDRider1.Enabled = False
        Me.chkFRDRider1.Location = New System.Drawing.Point(6, 204)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(212, 20)
        Me.chkFRDRider1.TabIndex = 18
        Me.chkFRDRider1.Text = "Cashbak"
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(316, 172)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(64, 30)
        Me.lblFRDinfo3.TabIndex = 16
        Me.lblFRDinfo3.Text = "Coverage Term"
        Me.lblFRDinfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderCoverageTerm4
        '
        Me.txtFRDRiderCoverageTerm4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm4.Location = New System.Drawing.Point(316, 270)
        Me.txtFRDRiderCoverageTerm4.MaxLength = 2
        Me.txtFRDRiderCoverageTerm4.Name = "txtFRDRiderCoverageTerm4"
        Me.txtFRDRiderCoverageTerm4.ReadOnly = True
        Me.txtFRDRiderCoverageTerm4.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageTerm4.TabIndex = 32
        Me.txtFRDRiderCoverageTerm4.TabStop = False
        Me.txtFRDRiderCoverageTerm4.Text = "0"
        '
        'txtFRDRiderCoverageTerm3
        '
        Me.txtFRDRiderCoverageTerm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm3.Location = New System.Drawing.Point(316, 248)
        Me.txtFRDRiderCoverageTerm3.MaxLength = 2
        Me.txtFRDRiderCoverageTerm3.Name = "txtFRDRiderCoverageTerm3"
        Me.txtFRDRiderCoverageTerm3.ReadOnly = True
        Me.txtFRDRiderCoverageTerm3.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageTerm3.TabIndex = 28
        Me.txtFRDRiderCoverageTerm3.TabStop = False
        Me.txtFRDRiderCoverageTerm3.Text = "0"
        '
        'txtFRDRiderCoverageTerm2
        '
        Me.txtFRDRiderCoverageTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm2.Location = New System.Drawing.Point(316, 226)
        Me.txtFRDRiderCoverageTerm2.MaxLength = 2
        Me.txtFRDRiderCoverageTerm2.Name = "txtFRDRiderCoverageTerm2"
        Me.txtFRDRiderCoverageTerm2.ReadOnly = True
        Me.txtFRDRiderCoverageTerm2.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageTerm2.TabIndex = 24
        Me.txtFRDRiderCoverageTerm2.TabStop = False
        Me.txtFRDRiderCoverageTerm2.Text = "0"
        '
        'txtFRDRiderCoverageTerm1
        '
        Me.txtFRDRiderCoverageTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderCoverageTerm1.Location = New System.Drawing.Point(316, 204)
        Me.txtFRDRiderCoverageTerm1.MaxLength = 2
        Me.txtFRDRiderCoverageTerm1.Name = "txtFRDRiderCoverageTerm1"
        Me.txtFRDRiderCoverageTerm1.ReadOnly = True
        Me.txtFRDRiderCoverageTerm1.Size = New System.Drawing.Size(64, 20)
        Me.txtFRDRiderCoverageTerm1.TabIndex = 20
        Me.txtFRDRiderCoverageTerm1.TabStop = False
        Me.txtFRDRiderCoverageTerm1.Text = "0"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(222, 172)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(90, 30)
        Me.lblFRDinfo2.TabIndex = 15
        Me.lblFRDinfo2.Text = "Sum Assured"
        Me.lblFRDinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFRDRiderSumAssured3
        '
        Me.txtFRDRiderSumAssured3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured3.Location = New System.Drawing.Point(222, 248)
        Me.txtFRDRiderSumAssured3.MaxLength = 8
        Me.txtFRDRiderSumAssured3.Name = "txtFRDRiderSumAssured3"
        Me.txtFRDRiderSumAssured3.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured3.TabIndex = 27
        Me.txtFRDRiderSumAssured3.TabStop = False
        Me.txtFRDRiderSumAssured3.Text = "0"
        '
        'txtFRDRiderSumAssured2
        '
        Me.txtFRDRiderSumAssured2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured2.Location = New System.Drawing.Point(222, 226)
        Me.txtFRDRiderSumAssured2.MaxLength = 8
        Me.txtFRDRiderSumAssured2.Name = "txtFRDRiderSumAssured2"
        Me.txtFRDRiderSumAssured2.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured2.TabIndex = 23
        Me.txtFRDRiderSumAssured2.TabStop = False
        Me.txtFRDRiderSumAssured2.Text = "0"
        '
        'txtFRDRiderSumAssured1
        '
        Me.txtFRDRiderSumAssured1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSumAssured1.Location = New System.Drawing.Point(222, 204)
        Me.txtFRDRiderSumAssured1.MaxLength = 8
        Me.txtFRDRiderSumAssured1.Name = "txtFRDRiderSumAssured1"
        Me.txtFRDRiderSumAssured1.ReadOnly = True
        Me.txtFRDRiderSumAssured1.Size = New System.Drawing.Size(92, 20)
        Me.txtFRDRiderSumAssured1.TabIndex = 19
        Me.txtFRDRiderSumAssured1.TabStop = False
        Me.txtFRDRiderSumAssured1.Text = "0"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 172)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(212, 30)
        Me.lblFRDinfo1.TabIndex = 14
        Me.lblFRDinfo1.Text = "Fund Allocation"
        Me.lblFRDinfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Location = New System.Drawing.Point(156, 96)
        Me.txtPODSumAssured.MaxLength = 8
        Me.txtPODSumAssured.Name = "txtPODSumAssured"
        Me.txtPODSumAssured.Size = New System.Drawing.Size(146, 20)
        Me.txtPODSumAssured.TabIndex = 7
        Me.txtPODSumAssured.Text = ""
        '
        'lblPODPolicyDate
        '
        Me.lblPODPolicyDate.Location = New System.Drawing.Point(6, 122)
        Me.lblPODPolicyDate.Name = "lblPODPolicyDate"
        Me.lblPODPolicyDate.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPolicyDate.TabIndex = 8
        Me.lblPODPolicyDate.Text = "Policy Commencement Date"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.Location = New System.Drawing.Point(6, 98)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(148, 20)
        Me.lblPODSumAssured.TabIndex = 6
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(156, 146)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODTermofIllustration.TabIndex = 13
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(456, 70)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(148, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(6, 148)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(148, 20)
        Me.lblPODTermofIllustration.TabIndex = 12
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(306, 72)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(348, 472)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(180, 23)
        Me.btnGenerateEBI.TabIndex = 35
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Location = New System.Drawing.Point(190, 472)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(152, 23)
        Me.btnGenerateQPE.TabIndex = 34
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
        Me.lblInfo.Location = New System.Drawing.Point(6, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(752, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Sample Life CashBak (A01)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(574, 614)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(162, 15)
        Me.ChkNRI.TabIndex = 127
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'CashBak
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPCC)
        Me.Name = "CashBak"
        Me.Size = New System.Drawing.Size(764, 630)
        Me.GPCC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
