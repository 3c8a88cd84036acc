Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports Microsoft.Office.Interop


Partial Public Class RetirmentSolutionII
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPSNP = New System.Windows.Forms.GroupBox
        Me.ChkNRI = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbPlannedAge = New System.Windows.Forms.ComboBox
        Me.txtAnnuty = New System.Windows.Forms.TextBox
        Me.RDAnnuty = New System.Windows.Forms.RadioButton
        Me.RDModal = New System.Windows.Forms.RadioButton
        Me.cmbPODSPYear = New System.Windows.Forms.ComboBox
        Me.lblPODSpouseDataofBirth = New System.Windows.Forms.Label
        Me.txtPODSpouseAge = New System.Windows.Forms.TextBox
        Me.lblSpouseAGe = New System.Windows.Forms.Label
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.cmbPODSPDay = New System.Windows.Forms.ComboBox
        Me.cmbPODSPMonth = New System.Windows.Forms.ComboBox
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
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.GPSNP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNP
        '
        Me.GPSNP.BackColor = System.Drawing.Color.White
        Me.GPSNP.Controls.Add(Me.ChkNRI)
        Me.GPSNP.Controls.Add(Me.Label15)
        Me.GPSNP.Controls.Add(Me.cmbPlannedAge)
        Me.GPSNP.Controls.Add(Me.txtAnnuty)
        Me.GPSNP.Controls.Add(Me.RDAnnuty)
        Me.GPSNP.Controls.Add(Me.RDModal)
        Me.GPSNP.Controls.Add(Me.cmbPODSPYear)
        Me.GPSNP.Controls.Add(Me.lblPODSpouseDataofBirth)
        Me.GPSNP.Controls.Add(Me.txtPODSpouseAge)
        Me.GPSNP.Controls.Add(Me.lblSpouseAGe)
        Me.GPSNP.Controls.Add(Me.txtPODModalPremium)
        Me.GPSNP.Controls.Add(Me.cmbPODSPDay)
        Me.GPSNP.Controls.Add(Me.cmbPODSPMonth)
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
        Me.GPSNP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNP.Controls.Add(Me.lblInfo)
        Me.GPSNP.Location = New System.Drawing.Point(-2, -4)
        Me.GPSNP.Name = "GPSNP"
        Me.GPSNP.Size = New System.Drawing.Size(764, 458)
        Me.GPSNP.TabIndex = 0
        Me.GPSNP.TabStop = False
        '
        'ChkNRI
        '
        Me.ChkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkNRI.Enabled = False
        Me.ChkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNRI.Location = New System.Drawing.Point(588, 418)
        Me.ChkNRI.Name = "ChkNRI"
        Me.ChkNRI.Size = New System.Drawing.Size(178, 15)
        Me.ChkNRI.TabIndex = 170
        Me.ChkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 118)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(128, 20)
        Me.Label15.TabIndex = 168
        Me.Label15.Text = "Planned Retirement Age"
        '
        'cmbPlannedAge
        '
        Me.cmbPlannedAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlannedAge.Items.AddRange(New Object() {"7", "10"})
        Me.cmbPlannedAge.Location = New System.Drawing.Point(176, 114)
        Me.cmbPlannedAge.Name = "cmbPlannedAge"
        Me.cmbPlannedAge.Size = New System.Drawing.Size(166, 21)
        Me.cmbPlannedAge.TabIndex = 169
        '
        'txtAnnuty
        '
        Me.txtAnnuty.Location = New System.Drawing.Point(176, 250)
        Me.txtAnnuty.MaxLength = 8
        Me.txtAnnuty.Name = "txtAnnuty"
        Me.txtAnnuty.Size = New System.Drawing.Size(166, 20)
        Me.txtAnnuty.TabIndex = 163
        Me.txtAnnuty.Text = ""
        '
        'RDAnnuty
        '
        Me.RDAnnuty.Location = New System.Drawing.Point(10, 250)
        Me.RDAnnuty.Name = "RDAnnuty"
        Me.RDAnnuty.Size = New System.Drawing.Size(160, 24)
        Me.RDAnnuty.TabIndex = 162
        Me.RDAnnuty.Text = "Annual income amount"
        '
        'RDModal
        '
        Me.RDModal.Location = New System.Drawing.Point(10, 226)
        Me.RDModal.Name = "RDModal"
        Me.RDModal.Size = New System.Drawing.Size(160, 24)
        Me.RDModal.TabIndex = 161
        Me.RDModal.Text = "Annual premium amount"
        '
        'cmbPODSPYear
        '
        Me.cmbPODSPYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPYear.Location = New System.Drawing.Point(280, 168)
        Me.cmbPODSPYear.Name = "cmbPODSPYear"
        Me.cmbPODSPYear.Size = New System.Drawing.Size(56, 21)
        Me.cmbPODSPYear.TabIndex = 160
        '
        'lblPODSpouseDataofBirth
        '
        Me.lblPODSpouseDataofBirth.Location = New System.Drawing.Point(10, 174)
        Me.lblPODSpouseDataofBirth.Name = "lblPODSpouseDataofBirth"
        Me.lblPODSpouseDataofBirth.Size = New System.Drawing.Size(120, 16)
        Me.lblPODSpouseDataofBirth.TabIndex = 157
        Me.lblPODSpouseDataofBirth.Text = "Spouse Date of Birth"
        '
        'txtPODSpouseAge
        '
        Me.txtPODSpouseAge.Enabled = False
        Me.txtPODSpouseAge.Location = New System.Drawing.Point(176, 198)
        Me.txtPODSpouseAge.Name = "txtPODSpouseAge"
        Me.txtPODSpouseAge.ReadOnly = True
        Me.txtPODSpouseAge.Size = New System.Drawing.Size(96, 20)
        Me.txtPODSpouseAge.TabIndex = 164
        Me.txtPODSpouseAge.TabStop = False
        Me.txtPODSpouseAge.Text = "0"
        '
        'lblSpouseAGe
        '
        Me.lblSpouseAGe.BackColor = System.Drawing.Color.White
        Me.lblSpouseAGe.Location = New System.Drawing.Point(10, 196)
        Me.lblSpouseAGe.Name = "lblSpouseAGe"
        Me.lblSpouseAGe.Size = New System.Drawing.Size(112, 16)
        Me.lblSpouseAGe.TabIndex = 165
        Me.lblSpouseAGe.Text = "Spouse Age"
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Location = New System.Drawing.Point(176, 226)
        Me.txtPODModalPremium.MaxLength = 8
        Me.txtPODModalPremium.Name = "txtPODModalPremium"
        Me.txtPODModalPremium.Size = New System.Drawing.Size(166, 20)
        Me.txtPODModalPremium.TabIndex = 156
        Me.txtPODModalPremium.Text = ""
        '
        'cmbPODSPDay
        '
        Me.cmbPODSPDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPDay.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbPODSPDay.Location = New System.Drawing.Point(176, 168)
        Me.cmbPODSPDay.Name = "cmbPODSPDay"
        Me.cmbPODSPDay.Size = New System.Drawing.Size(48, 21)
        Me.cmbPODSPDay.TabIndex = 158
        '
        'cmbPODSPMonth
        '
        Me.cmbPODSPMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODSPMonth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbPODSPMonth.Location = New System.Drawing.Point(232, 168)
        Me.cmbPODSPMonth.Name = "cmbPODSPMonth"
        Me.cmbPODSPMonth.Size = New System.Drawing.Size(44, 21)
        Me.cmbPODSPMonth.TabIndex = 159
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(432, 418)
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
        Me.chkFrm60.Location = New System.Drawing.Point(496, 418)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(88, 15)
        Me.chkFrm60.TabIndex = 57
        Me.chkFrm60.Text = "FORM60/61"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(176, 142)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(166, 21)
        Me.cmbSalesChannel.TabIndex = 121
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 146)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(148, 20)
        Me.Label10.TabIndex = 120
        Me.Label10.Text = "Sales Channel"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(376, 182)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "Total First Premium"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(376, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "ST and  " & Product.labelCess & " Arrears"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(376, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = Product.labelCess
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(376, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 113
        Me.Label4.Text = "Service Tax"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(376, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "Premium Installment"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotFirstPrem
        '
        Me.txtTotFirstPrem.Enabled = False
        Me.txtTotFirstPrem.Location = New System.Drawing.Point(518, 180)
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
        Me.txtSTAndEduCess.Location = New System.Drawing.Point(518, 156)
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
        Me.txtEduCess.Location = New System.Drawing.Point(518, 130)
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
        Me.txtServiceTax.Location = New System.Drawing.Point(518, 108)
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
        Me.txtPremInst.Location = New System.Drawing.Point(518, 86)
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
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(492, 390)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(320, 394)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(216, 390)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(88, 386)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(594, 364)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(164, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(4, 392)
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
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(76, 362)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(4, 364)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(402, 366)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 46
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(542, 366)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(528, 340)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(286, 340)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(112, 340)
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
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(594, 396)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(164, 12)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(594, 378)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(164, 16)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(238, 368)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(488, 366)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(460, 340)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(176, 340)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(4, 340)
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
        Me.lblLAMain.Location = New System.Drawing.Point(4, 318)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 126)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Enabled = False
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(176, 86)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(166, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(10, 88)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(148, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(290, 284)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(160, 28)
        Me.btnGenerateEBI.TabIndex = 35
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(6, 44)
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
        Me.lblInfo.Text = "OBTERO Life Retirement Income Solution II"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RetirmentSolutionII
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSNP)
        Me.Name = "RetirmentSolutionII"
        Me.Size = New System.Drawing.Size(764, 460)
        Me.GPSNP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
