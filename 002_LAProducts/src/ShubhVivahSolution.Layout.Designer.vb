Imports System.Data.SqlClient
Imports Lip
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Partial Public Class ShubhVivahSolution
    Inherits Product

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GPSNP = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPPT = New System.Windows.Forms.TextBox()
        Me.lblHighestFundB = New System.Windows.Forms.Label()
        Me.txtHighestFundB = New System.Windows.Forms.TextBox()
        Me.cmbAmountRequired = New System.Windows.Forms.ComboBox()
        Me.txtCostofMarrageAfter = New System.Windows.Forms.TextBox()
        Me.cmbInflation = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblCostAfterTerm = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtBenefitOption = New System.Windows.Forms.TextBox()
        Me.cmbChildMaturtyage = New System.Windows.Forms.ComboBox()
        Me.CmbChildEntryAge = New System.Windows.Forms.ComboBox()
        Me.CmbChildGender = New System.Windows.Forms.ComboBox()
        Me.txtChildName = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtFundName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbFunds = New System.Windows.Forms.ComboBox()
        Me.txtCostOfMarriage = New System.Windows.Forms.TextBox()
        Me.txtPremiumAmount = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbTransferMonth = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbAtpFund = New System.Windows.Forms.ComboBox()
        Me.chkCostOfMarriage = New System.Windows.Forms.RadioButton()
        Me.chkPremiumAmount = New System.Windows.Forms.RadioButton()
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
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
        Me.btnGenerateEBI = New System.Windows.Forms.Button()
        Me.lblPODInfoMain = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblPODPaymentMode = New System.Windows.Forms.Label()
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox()
        Me.chkNRI = New System.Windows.Forms.CheckBox()
        Me.ChkPan = New System.Windows.Forms.CheckBox()
        Me.chkFrm60 = New System.Windows.Forms.CheckBox()
        Me.GPSNP.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPSNP
        '
        Me.GPSNP.BackColor = System.Drawing.Color.White
        Me.GPSNP.Controls.Add(Me.chkNRI)
        Me.GPSNP.Controls.Add(Me.ChkPan)
        Me.GPSNP.Controls.Add(Me.chkFrm60)
        Me.GPSNP.Controls.Add(Me.Label1)
        Me.GPSNP.Controls.Add(Me.txtPPT)
        Me.GPSNP.Controls.Add(Me.lblHighestFundB)
        Me.GPSNP.Controls.Add(Me.txtHighestFundB)
        Me.GPSNP.Controls.Add(Me.cmbAmountRequired)
        Me.GPSNP.Controls.Add(Me.txtCostofMarrageAfter)
        Me.GPSNP.Controls.Add(Me.cmbInflation)
        Me.GPSNP.Controls.Add(Me.Label20)
        Me.GPSNP.Controls.Add(Me.lblCostAfterTerm)
        Me.GPSNP.Controls.Add(Me.Label18)
        Me.GPSNP.Controls.Add(Me.Label17)
        Me.GPSNP.Controls.Add(Me.Label3)
        Me.GPSNP.Controls.Add(Me.Label16)
        Me.GPSNP.Controls.Add(Me.txtBenefitOption)
        Me.GPSNP.Controls.Add(Me.cmbChildMaturtyage)
        Me.GPSNP.Controls.Add(Me.CmbChildEntryAge)
        Me.GPSNP.Controls.Add(Me.CmbChildGender)
        Me.GPSNP.Controls.Add(Me.txtChildName)
        Me.GPSNP.Controls.Add(Me.Label14)
        Me.GPSNP.Controls.Add(Me.Label13)
        Me.GPSNP.Controls.Add(Me.Label12)
        Me.GPSNP.Controls.Add(Me.Label6)
        Me.GPSNP.Controls.Add(Me.Label11)
        Me.GPSNP.Controls.Add(Me.txtFundName)
        Me.GPSNP.Controls.Add(Me.Label10)
        Me.GPSNP.Controls.Add(Me.cmbFunds)
        Me.GPSNP.Controls.Add(Me.txtCostOfMarriage)
        Me.GPSNP.Controls.Add(Me.txtPremiumAmount)
        Me.GPSNP.Controls.Add(Me.Label4)
        Me.GPSNP.Controls.Add(Me.CmbTransferMonth)
        Me.GPSNP.Controls.Add(Me.Label2)
        Me.GPSNP.Controls.Add(Me.CmbAtpFund)
        Me.GPSNP.Controls.Add(Me.chkCostOfMarriage)
        Me.GPSNP.Controls.Add(Me.chkPremiumAmount)
        Me.GPSNP.Controls.Add(Me.cmbSalesChannel)
        Me.GPSNP.Controls.Add(Me.Label5)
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
        Me.GPSNP.Controls.Add(Me.btnGenerateEBI)
        Me.GPSNP.Controls.Add(Me.lblPODInfoMain)
        Me.GPSNP.Controls.Add(Me.lblInfo)
        Me.GPSNP.Controls.Add(Me.lblPODPaymentMode)
        Me.GPSNP.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPSNP.Location = New System.Drawing.Point(-2, -4)
        Me.GPSNP.Name = "GPSNP"
        Me.GPSNP.Size = New System.Drawing.Size(914, 532)
        Me.GPSNP.TabIndex = 0
        Me.GPSNP.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(440, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 20)
        Me.Label1.TabIndex = 283
        Me.Label1.Text = "Premium Payment Term"
        '
        'txtPPT
        '
        Me.txtPPT.Location = New System.Drawing.Point(608, 88)
        Me.txtPPT.MaxLength = 8
        Me.txtPPT.Name = "txtPPT"
        Me.txtPPT.ReadOnly = True
        Me.txtPPT.Size = New System.Drawing.Size(168, 20)
        Me.txtPPT.TabIndex = 282
        Me.txtPPT.Text = ""
        '
        'lblHighestFundB
        '
        Me.lblHighestFundB.Location = New System.Drawing.Point(8, 336)
        Me.lblHighestFundB.Name = "lblHighestFundB"
        Me.lblHighestFundB.Size = New System.Drawing.Size(144, 20)
        Me.lblHighestFundB.TabIndex = 281
        Me.lblHighestFundB.Text = "Highest NAV Fund B"
        '
        'txtHighestFundB
        '
        Me.txtHighestFundB.Location = New System.Drawing.Point(208, 336)
        Me.txtHighestFundB.MaxLength = 7
        Me.txtHighestFundB.Name = "txtHighestFundB"
        Me.txtHighestFundB.ReadOnly = True
        Me.txtHighestFundB.Size = New System.Drawing.Size(160, 20)
        Me.txtHighestFundB.TabIndex = 280
        Me.txtHighestFundB.Text = "100%"
        '
        'cmbAmountRequired
        '
        Me.cmbAmountRequired.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAmountRequired.Enabled = False
        Me.cmbAmountRequired.Items.AddRange(New Object() {"20"})
        Me.cmbAmountRequired.Location = New System.Drawing.Point(608, 312)
        Me.cmbAmountRequired.Name = "cmbAmountRequired"
        Me.cmbAmountRequired.Size = New System.Drawing.Size(160, 21)
        Me.cmbAmountRequired.TabIndex = 279
        '
        'txtCostofMarrageAfter
        '
        Me.txtCostofMarrageAfter.Location = New System.Drawing.Point(208, 278)
        Me.txtCostofMarrageAfter.MaxLength = 8
        Me.txtCostofMarrageAfter.Name = "txtCostofMarrageAfter"
        Me.txtCostofMarrageAfter.ReadOnly = True
        Me.txtCostofMarrageAfter.Size = New System.Drawing.Size(160, 20)
        Me.txtCostofMarrageAfter.TabIndex = 278
        Me.txtCostofMarrageAfter.Text = "0"
        '
        'cmbInflation
        '
        Me.cmbInflation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInflation.Enabled = False
        Me.cmbInflation.Items.AddRange(New Object() {"20"})
        Me.cmbInflation.Location = New System.Drawing.Point(608, 278)
        Me.cmbInflation.Name = "cmbInflation"
        Me.cmbInflation.Size = New System.Drawing.Size(160, 21)
        Me.cmbInflation.TabIndex = 277
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(440, 312)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(96, 20)
        Me.Label20.TabIndex = 276
        Me.Label20.Text = "Amount Required"
        '
        'lblCostAfterTerm
        '
        Me.lblCostAfterTerm.Location = New System.Drawing.Point(8, 280)
        Me.lblCostAfterTerm.Name = "lblCostAfterTerm"
        Me.lblCostAfterTerm.Size = New System.Drawing.Size(184, 16)
        Me.lblCostAfterTerm.TabIndex = 275
        Me.lblCostAfterTerm.Text = "Cost Of Marriage After 20 Years"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(440, 280)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 16)
        Me.Label18.TabIndex = 274
        Me.Label18.Text = "Inflation"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 248)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(176, 20)
        Me.Label17.TabIndex = 273
        Me.Label17.Text = "Current Cost Of Marriage"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 312)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 20)
        Me.Label3.TabIndex = 272
        Me.Label3.Text = "Total Annual Premium"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(440, 120)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 20)
        Me.Label16.TabIndex = 271
        Me.Label16.Text = "Benefit Option"
        '
        'txtBenefitOption
        '
        Me.txtBenefitOption.Location = New System.Drawing.Point(608, 120)
        Me.txtBenefitOption.MaxLength = 8
        Me.txtBenefitOption.Name = "txtBenefitOption"
        Me.txtBenefitOption.ReadOnly = True
        Me.txtBenefitOption.Size = New System.Drawing.Size(256, 20)
        Me.txtBenefitOption.TabIndex = 270
        Me.txtBenefitOption.Text = ""
        '
        'cmbChildMaturtyage
        '
        Me.cmbChildMaturtyage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChildMaturtyage.Items.AddRange(New Object() {"20"})
        Me.cmbChildMaturtyage.Location = New System.Drawing.Point(208, 152)
        Me.cmbChildMaturtyage.Name = "cmbChildMaturtyage"
        Me.cmbChildMaturtyage.Size = New System.Drawing.Size(160, 21)
        Me.cmbChildMaturtyage.TabIndex = 269
        '
        'CmbChildEntryAge
        '
        Me.CmbChildEntryAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChildEntryAge.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.CmbChildEntryAge.Location = New System.Drawing.Point(208, 120)
        Me.CmbChildEntryAge.Name = "CmbChildEntryAge"
        Me.CmbChildEntryAge.Size = New System.Drawing.Size(160, 21)
        Me.CmbChildEntryAge.TabIndex = 268
        '
        'CmbChildGender
        '
        Me.CmbChildGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChildGender.Items.AddRange(New Object() {"Male", "Female"})
        Me.CmbChildGender.Location = New System.Drawing.Point(208, 88)
        Me.CmbChildGender.Name = "CmbChildGender"
        Me.CmbChildGender.Size = New System.Drawing.Size(160, 21)
        Me.CmbChildGender.TabIndex = 267
        '
        'txtChildName
        '
        Me.txtChildName.Location = New System.Drawing.Point(208, 56)
        Me.txtChildName.MaxLength = iRowsPerPage_GSIP
        Me.txtChildName.Name = "txtChildName"
        Me.txtChildName.Size = New System.Drawing.Size(160, 20)
        Me.txtChildName.TabIndex = 266
        Me.txtChildName.Text = ""
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 152)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 20)
        Me.Label14.TabIndex = 265
        Me.Label14.Text = "Child Age at Maturity "
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(148, 20)
        Me.Label13.TabIndex = 264
        Me.Label13.Text = "Child Age at entry "
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 88)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(148, 20)
        Me.Label12.TabIndex = 263
        Me.Label12.Text = "Gender "
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(148, 20)
        Me.Label6.TabIndex = 262
        Me.Label6.Text = "Name of Child "
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(440, 248)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 20)
        Me.Label11.TabIndex = 261
        Me.Label11.Text = "ATP Source Fund"
        '
        'txtFundName
        '
        Me.txtFundName.Enabled = False
        Me.txtFundName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFundName.Location = New System.Drawing.Point(608, 248)
        Me.txtFundName.MaxLength = 3
        Me.txtFundName.Name = "txtFundName"
        Me.txtFundName.Size = New System.Drawing.Size(160, 20)
        Me.txtFundName.TabIndex = 260
        Me.txtFundName.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(440, 220)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(144, 16)
        Me.Label10.TabIndex = 258
        Me.Label10.Text = "Select Fund:"
        '
        'cmbFunds
        '
        Me.cmbFunds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFunds.Items.AddRange(New Object() {"Income Fund", "Money Market Fund"})
        Me.cmbFunds.Location = New System.Drawing.Point(608, 218)
        Me.cmbFunds.Name = "cmbFunds"
        Me.cmbFunds.Size = New System.Drawing.Size(160, 21)
        Me.cmbFunds.TabIndex = 259
        '
        'txtCostOfMarriage
        '
        Me.txtCostOfMarriage.Enabled = False
        Me.txtCostOfMarriage.Location = New System.Drawing.Point(208, 248)
        Me.txtCostOfMarriage.MaxLength = 9
        Me.txtCostOfMarriage.Name = "txtCostOfMarriage"
        Me.txtCostOfMarriage.Size = New System.Drawing.Size(160, 20)
        Me.txtCostOfMarriage.TabIndex = 255
        Me.txtCostOfMarriage.Text = "0"
        '
        'txtPremiumAmount
        '
        Me.txtPremiumAmount.Location = New System.Drawing.Point(208, 312)
        Me.txtPremiumAmount.MaxLength = 8
        Me.txtPremiumAmount.Name = "txtPremiumAmount"
        Me.txtPremiumAmount.Size = New System.Drawing.Size(160, 20)
        Me.txtPremiumAmount.TabIndex = 254
        Me.txtPremiumAmount.Text = "0"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(440, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 247
        Me.Label4.Text = "ATP Transfer Date"
        '
        'CmbTransferMonth
        '
        Me.CmbTransferMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTransferMonth.Items.AddRange(New Object() {"1", "15"})
        Me.CmbTransferMonth.Location = New System.Drawing.Point(608, 184)
        Me.CmbTransferMonth.Name = "CmbTransferMonth"
        Me.CmbTransferMonth.Size = New System.Drawing.Size(160, 21)
        Me.CmbTransferMonth.TabIndex = 248
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(440, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 16)
        Me.Label2.TabIndex = 245
        Me.Label2.Text = "Target Fund of ATP"
        '
        'CmbAtpFund
        '
        Me.CmbAtpFund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAtpFund.Items.AddRange(New Object() {"Bluechip Fund", "Multicapgrowth Fund", "Maximiser V", "Opportunities Fund"})
        Me.CmbAtpFund.Location = New System.Drawing.Point(608, 152)
        Me.CmbAtpFund.Name = "CmbAtpFund"
        Me.CmbAtpFund.Size = New System.Drawing.Size(160, 21)
        Me.CmbAtpFund.TabIndex = 246
        '
        'chkCostOfMarriage
        '
        Me.chkCostOfMarriage.Location = New System.Drawing.Point(208, 216)
        Me.chkCostOfMarriage.Name = "chkCostOfMarriage"
        Me.chkCostOfMarriage.Size = New System.Drawing.Size(160, 24)
        Me.chkCostOfMarriage.TabIndex = 241
        Me.chkCostOfMarriage.Text = "Cost Of Marriage"
        '
        'chkPremiumAmount
        '
        Me.chkPremiumAmount.Location = New System.Drawing.Point(8, 216)
        Me.chkPremiumAmount.Name = "chkPremiumAmount"
        Me.chkPremiumAmount.Size = New System.Drawing.Size(160, 24)
        Me.chkPremiumAmount.TabIndex = 240
        Me.chkPremiumAmount.Text = "Annual Premium Amount"
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(208, 184)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(160, 21)
        Me.cmbSalesChannel.TabIndex = 200
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 201
        Me.Label5.Text = "Sales Channel"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(504, 464)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 52
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(328, 464)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(166, 14)
        Me.lblPayModefpd.TabIndex = 51
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(224, 464)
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
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(96, 456)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 49
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(608, 432)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(152, 16)
        Me.chkLAEBIProofProvided.TabIndex = 53
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(16, 464)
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
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(88, 432)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(160, 21)
        Me.cmbLAIncomeProof.TabIndex = 44
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(16, 432)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIncomeProof.TabIndex = 43
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(416, 440)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(77, 20)
        Me.txtLAMICRCode.TabIndex = 46
        Me.MicrCode = ""
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(552, 440)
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
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(536, 408)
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
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(296, 408)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(170, 21)
        Me.cmbLAAddressProof.TabIndex = 40
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(120, 408)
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
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(608, 472)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(144, 12)
        Me.chkLANomProposerAppointee.TabIndex = 55
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(608, 456)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(144, 16)
        Me.chkLAHtWt.TabIndex = 54
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(248, 440)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(162, 14)
        Me.lblLAMICRCode.TabIndex = 45
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(496, 440)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 47
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(472, 408)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 16)
        Me.lblLAIdentityProof.TabIndex = 41
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(184, 408)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 14)
        Me.lblLAAddressProof.TabIndex = 39
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(16, 408)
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
        Me.lblLAMain.Location = New System.Drawing.Point(16, 392)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(754, 136)
        Me.lblLAMain.TabIndex = 36
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
        "SCs/UMs)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Location = New System.Drawing.Point(288, 368)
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
        Me.lblInfo.Location = New System.Drawing.Point(6, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(778, 22)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Obnenor Shubh Vivah Solution (15 Years)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(440, 56)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(128, 20)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Premium Frequency"
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Enabled = False
        Me.cmbPODPaymentMode.Items.AddRange(New Object() {"Yearly", "Half-Yearly", "Monthly-ECS", "Monthly-Cash/Cheque", "Monthly-CC / PDC / DD"})
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(608, 56)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(168, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'chkNRI
        '
        Me.chkNRI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkNRI.Enabled = False
        Me.chkNRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNRI.Location = New System.Drawing.Point(584, 504)
        Me.chkNRI.Name = "chkNRI"
        Me.chkNRI.Size = New System.Drawing.Size(176, 15)
        Me.chkNRI.TabIndex = 286
        Me.chkNRI.Text = "PAN Declaration (for NRI’s)"
        '
        'ChkPan
        '
        Me.ChkPan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkPan.Enabled = False
        Me.ChkPan.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPan.Location = New System.Drawing.Point(392, 504)
        Me.ChkPan.Name = "ChkPan"
        Me.ChkPan.Size = New System.Drawing.Size(96, 15)
        Me.ChkPan.TabIndex = 284
        Me.ChkPan.Text = "PAN"
        '
        'chkFrm60
        '
        Me.chkFrm60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkFrm60.Enabled = False
        Me.chkFrm60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFrm60.Location = New System.Drawing.Point(488, 504)
        Me.chkFrm60.Name = "chkFrm60"
        Me.chkFrm60.Size = New System.Drawing.Size(96, 15)
        Me.chkFrm60.TabIndex = 285
        Me.chkFrm60.Text = "FORM60/61"
        '
        'ShubhVivahSolution
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GPSNP)
        Me.Name = "ShubhVivahSolution"
        Me.Size = New System.Drawing.Size(920, 528)
        Me.GPSNP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
