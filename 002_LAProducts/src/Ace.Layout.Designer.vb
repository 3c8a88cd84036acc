Option Strict Off
Option Explicit On

Imports System.Math

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.Security.Cryptography

Partial Public Class Ace : Inherits LAProducts.Product


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GPLTG = New System.Windows.Forms.GroupBox
        Me.cmbSalesChannel = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbLAIncomeProof = New System.Windows.Forms.ComboBox
        Me.btnTopUp = New System.Windows.Forms.Button
        Me.pnlFundAllocation = New System.Windows.Forms.Panel
        Me.txtDynamic = New System.Windows.Forms.TextBox
        Me.txtOpportunity = New System.Windows.Forms.TextBox
        Me.txtbluechip = New System.Windows.Forms.TextBox
        Me.lblFRDFlexiBal = New System.Windows.Forms.Label
        Me.lblFRDRICH = New System.Windows.Forms.Label
        Me.lblFRDMultiplier = New System.Windows.Forms.Label
        Me.txtMoneyMarket = New System.Windows.Forms.TextBox
        Me.txtIncome = New System.Windows.Forms.TextBox
        Me.txtMultiBalaced = New System.Windows.Forms.TextBox
        Me.txtMultiCapGrowth = New System.Windows.Forms.TextBox
        Me.lblFRDPreserver = New System.Windows.Forms.Label
        Me.lblFRDProtecter = New System.Windows.Forms.Label
        Me.lblFRDBalanced = New System.Windows.Forms.Label
        Me.lblFRDGrowth = New System.Windows.Forms.Label
        Me.cmbPODPortfolioStratergy = New System.Windows.Forms.ComboBox
        Me.lblPODPortfolioStratergy = New System.Windows.Forms.Label
        Me.chkFRDRGF = New System.Windows.Forms.CheckBox
        Me.txtFRDRiderTerm2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderTerm1 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA2 = New System.Windows.Forms.TextBox
        Me.txtFRDRiderSA1 = New System.Windows.Forms.TextBox
        Me.lblFRDinfo3 = New System.Windows.Forms.Label
        Me.lblFRDinfo2 = New System.Windows.Forms.Label
        Me.chkFRDRider2 = New System.Windows.Forms.CheckBox
        Me.chkFRDRider1 = New System.Windows.Forms.CheckBox
        Me.lblFRDinfo1 = New System.Windows.Forms.Label
        Me.lblFRDMain = New System.Windows.Forms.Label
        Me.txtPODTotalFirstPremium = New System.Windows.Forms.TextBox
        Me.lblPODTotalFirstPremium = New System.Windows.Forms.Label
        Me.lblPODECSCity = New System.Windows.Forms.Label
        Me.cmbPODECSCity = New System.Windows.Forms.ComboBox
        Me.txtPODSumAssured = New System.Windows.Forms.TextBox
        Me.txtPODAnnualPremium = New System.Windows.Forms.TextBox
        Me.cmbPODTermofIllustration = New System.Windows.Forms.ComboBox
        Me.cmbPODPaymentMode = New System.Windows.Forms.ComboBox
        Me.txtPODModalPremium = New System.Windows.Forms.TextBox
        Me.lblPODInfo = New System.Windows.Forms.Label
        Me.lblPODSumAssured = New System.Windows.Forms.Label
        Me.lblPODAnnualPremium = New System.Windows.Forms.Label
        Me.lblPODTermofIllustration = New System.Windows.Forms.Label
        Me.lblPODModalPremium = New System.Windows.Forms.Label
        Me.lblPODPaymentMode = New System.Windows.Forms.Label
        Me.lblPODInfoMain = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.btnGenerateQPE = New System.Windows.Forms.Button
        Me.lblPayModefpd = New System.Windows.Forms.Label
        Me.txtLACollectedFirstPremium = New System.Windows.Forms.TextBox
        Me.lblLACollectedFirstPremium = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.cmbLAPayModeFPD = New System.Windows.Forms.ComboBox
        Me.chkLANomProposerAppointee = New System.Windows.Forms.CheckBox
        Me.chkLAHtWt = New System.Windows.Forms.CheckBox
        Me.chkLAEBIProofProvided = New System.Windows.Forms.CheckBox
        Me.lblLAPinCode = New System.Windows.Forms.Label
        Me.txtLAPinCode = New System.Windows.Forms.TextBox
        Me.lblLAMICRCode = New System.Windows.Forms.Label
        Me.txtLAMICRCode = New System.Windows.Forms.TextBox
        Me.lblLAIncomeProof = New System.Windows.Forms.Label
        Me.lblLAApplicationNo = New System.Windows.Forms.Label
        Me.txtLAApplicationNo = New System.Windows.Forms.TextBox
        Me.lblLAAddressProof = New System.Windows.Forms.Label
        Me.cmbLAAddressProof = New System.Windows.Forms.ComboBox
        Me.lblLAIdentityProof = New System.Windows.Forms.Label
        Me.cmbLAIdentityProof = New System.Windows.Forms.ComboBox
        Me.lblLAMain = New System.Windows.Forms.Label
        Me.btnGenerateEBI = New System.Windows.Forms.Button
        Me.GPLTG.SuspendLayout()
        Me.pnlFundAllocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'GPLTG
        '
        Me.GPLTG.Controls.Add(Me.cmbSalesChannel)
        Me.GPLTG.Controls.Add(Me.Label2)
        Me.GPLTG.Controls.Add(Me.cmbLAIncomeProof)
        Me.GPLTG.Controls.Add(Me.btnTopUp)
        Me.GPLTG.Controls.Add(Me.pnlFundAllocation)
        Me.GPLTG.Controls.Add(Me.cmbPODPortfolioStratergy)
        Me.GPLTG.Controls.Add(Me.lblPODPortfolioStratergy)
        Me.GPLTG.Controls.Add(Me.chkFRDRGF)
        Me.GPLTG.Controls.Add(Me.txtFRDRiderTerm2)
        Me.GPLTG.Controls.Add(Me.txtFRDRiderTerm1)
        Me.GPLTG.Controls.Add(Me.txtFRDRiderSA2)
        Me.GPLTG.Controls.Add(Me.txtFRDRiderSA1)
        Me.GPLTG.Controls.Add(Me.lblFRDinfo3)
        Me.GPLTG.Controls.Add(Me.lblFRDinfo2)
        Me.GPLTG.Controls.Add(Me.chkFRDRider2)
        Me.GPLTG.Controls.Add(Me.chkFRDRider1)
        Me.GPLTG.Controls.Add(Me.lblFRDinfo1)
        Me.GPLTG.Controls.Add(Me.lblFRDMain)
        Me.GPLTG.Controls.Add(Me.txtPODTotalFirstPremium)
        Me.GPLTG.Controls.Add(Me.lblPODTotalFirstPremium)
        Me.GPLTG.Controls.Add(Me.lblPODECSCity)
        Me.GPLTG.Controls.Add(Me.cmbPODECSCity)
        Me.GPLTG.Controls.Add(Me.txtPODSumAssured)
        Me.GPLTG.Controls.Add(Me.txtPODAnnualPremium)
        Me.GPLTG.Controls.Add(Me.cmbPODTermofIllustration)
        Me.GPLTG.Controls.Add(Me.cmbPODPaymentMode)
        Me.GPLTG.Controls.Add(Me.txtPODModalPremium)
        Me.GPLTG.Controls.Add(Me.lblPODInfo)
        Me.GPLTG.Controls.Add(Me.lblPODSumAssured)
        Me.GPLTG.Controls.Add(Me.lblPODAnnualPremium)
        Me.GPLTG.Controls.Add(Me.lblPODTermofIllustration)
        Me.GPLTG.Controls.Add(Me.lblPODModalPremium)
        Me.GPLTG.Controls.Add(Me.lblPODPaymentMode)
        Me.GPLTG.Controls.Add(Me.lblPODInfoMain)
        Me.GPLTG.Controls.Add(Me.lblInfo)
        Me.GPLTG.Controls.Add(Me.btnGenerateQPE)
        Me.GPLTG.Controls.Add(Me.lblPayModefpd)
        Me.GPLTG.Controls.Add(Me.txtLACollectedFirstPremium)
        Me.GPLTG.Controls.Add(Me.lblLACollectedFirstPremium)
        Me.GPLTG.Controls.Add(Me.btnDelete)
        Me.GPLTG.Controls.Add(Me.cmbLAPayModeFPD)
        Me.GPLTG.Controls.Add(Me.chkLANomProposerAppointee)
        Me.GPLTG.Controls.Add(Me.chkLAHtWt)
        Me.GPLTG.Controls.Add(Me.chkLAEBIProofProvided)
        Me.GPLTG.Controls.Add(Me.lblLAPinCode)
        Me.GPLTG.Controls.Add(Me.txtLAPinCode)
        Me.GPLTG.Controls.Add(Me.lblLAMICRCode)
        Me.GPLTG.Controls.Add(Me.txtLAMICRCode)
        Me.GPLTG.Controls.Add(Me.lblLAIncomeProof)
        Me.GPLTG.Controls.Add(Me.lblLAApplicationNo)
        Me.GPLTG.Controls.Add(Me.txtLAApplicationNo)
        Me.GPLTG.Controls.Add(Me.lblLAAddressProof)
        Me.GPLTG.Controls.Add(Me.cmbLAAddressProof)
        Me.GPLTG.Controls.Add(Me.lblLAIdentityProof)
        Me.GPLTG.Controls.Add(Me.cmbLAIdentityProof)
        Me.GPLTG.Controls.Add(Me.lblLAMain)
        Me.GPLTG.Controls.Add(Me.btnGenerateEBI)
        Me.GPLTG.Location = New System.Drawing.Point(0, 0)
        Me.GPLTG.Name = "GPLTG"
        Me.GPLTG.Size = New System.Drawing.Size(765, 528)
        Me.GPLTG.TabIndex = 128
        Me.GPLTG.TabStop = False
        '
        'cmbSalesChannel
        '
        Me.cmbSalesChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Non-Proprietary", "OBTERO Bank"})
        Me.cmbSalesChannel.Location = New System.Drawing.Point(568, 48)
        Me.cmbSalesChannel.Name = "cmbSalesChannel"
        Me.cmbSalesChannel.Size = New System.Drawing.Size(136, 21)
        Me.cmbSalesChannel.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(480, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 141
        Me.Label2.Text = "Sales Channel"
        '
        'cmbLAIncomeProof
        '
        Me.cmbLAIncomeProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIncomeProof.ItemHeight = 13
        Me.cmbLAIncomeProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIncomeProof.Location = New System.Drawing.Point(96, 464)
        Me.cmbLAIncomeProof.Name = "cmbLAIncomeProof"
        Me.cmbLAIncomeProof.Size = New System.Drawing.Size(162, 21)
        Me.cmbLAIncomeProof.TabIndex = 126
        '
        'btnTopUp
        '
        Me.btnTopUp.BackColor = System.Drawing.Color.Gray
        Me.btnTopUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTopUp.Location = New System.Drawing.Point(288, 384)
        Me.btnTopUp.Name = "btnTopUp"
        Me.btnTopUp.Size = New System.Drawing.Size(109, 23)
        Me.btnTopUp.TabIndex = 50
        Me.btnTopUp.Text = "Top Up"
        '
        'pnlFundAllocation
        '
        Me.pnlFundAllocation.Controls.Add(Me.txtDynamic)
        Me.pnlFundAllocation.Controls.Add(Me.txtOpportunity)
        Me.pnlFundAllocation.Controls.Add(Me.txtbluechip)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDFlexiBal)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDRICH)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDMultiplier)
        Me.pnlFundAllocation.Controls.Add(Me.txtMoneyMarket)
        Me.pnlFundAllocation.Controls.Add(Me.txtIncome)
        Me.pnlFundAllocation.Controls.Add(Me.txtMultiBalaced)
        Me.pnlFundAllocation.Controls.Add(Me.txtMultiCapGrowth)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDPreserver)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDProtecter)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDBalanced)
        Me.pnlFundAllocation.Controls.Add(Me.lblFRDGrowth)
        Me.pnlFundAllocation.Location = New System.Drawing.Point(8, 224)
        Me.pnlFundAllocation.Name = "pnlFundAllocation"
        Me.pnlFundAllocation.Size = New System.Drawing.Size(296, 156)
        Me.pnlFundAllocation.TabIndex = 49
        '
        'txtDynamic
        '
        Me.txtDynamic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDynamic.Location = New System.Drawing.Point(236, 66)
        Me.txtDynamic.MaxLength = 3
        Me.txtDynamic.Name = "txtDynamic"
        Me.txtDynamic.Size = New System.Drawing.Size(55, 20)
        Me.txtDynamic.TabIndex = 7
        Me.txtDynamic.Text = "0"
        '
        'txtOpportunity
        '
        Me.txtOpportunity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpportunity.Location = New System.Drawing.Point(236, 45)
        Me.txtOpportunity.MaxLength = 3
        Me.txtOpportunity.Name = "txtOpportunity"
        Me.txtOpportunity.Size = New System.Drawing.Size(55, 20)
        Me.txtOpportunity.TabIndex = 5
        Me.txtOpportunity.Text = "0"
        '
        'txtbluechip
        '
        Me.txtbluechip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbluechip.Location = New System.Drawing.Point(236, 24)
        Me.txtbluechip.MaxLength = 3
        Me.txtbluechip.Name = "txtbluechip"
        Me.txtbluechip.Size = New System.Drawing.Size(55, 20)
        Me.txtbluechip.TabIndex = 3
        Me.txtbluechip.Text = "0"
        '
        'lblFRDFlexiBal
        '
        Me.lblFRDFlexiBal.BackColor = System.Drawing.Color.White
        Me.lblFRDFlexiBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDFlexiBal.Location = New System.Drawing.Point(4, 68)
        Me.lblFRDFlexiBal.Name = "lblFRDFlexiBal"
        Me.lblFRDFlexiBal.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDFlexiBal.TabIndex = 6
        Me.lblFRDFlexiBal.Text = "d)  Dynamic P/E Fund"
        '
        'lblFRDRICH
        '
        Me.lblFRDRICH.BackColor = System.Drawing.Color.White
        Me.lblFRDRICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDRICH.Location = New System.Drawing.Point(4, 47)
        Me.lblFRDRICH.Name = "lblFRDRICH"
        Me.lblFRDRICH.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDRICH.TabIndex = 8
        Me.lblFRDRICH.Text = "c)  Opportunities Fund"
        '
        'lblFRDMultiplier
        '
        Me.lblFRDMultiplier.BackColor = System.Drawing.Color.White
        Me.lblFRDMultiplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMultiplier.Location = New System.Drawing.Point(4, 26)
        Me.lblFRDMultiplier.Name = "lblFRDMultiplier"
        Me.lblFRDMultiplier.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDMultiplier.TabIndex = 2
        Me.lblFRDMultiplier.Text = "b)  Bluechip Fund "
        '
        'txtMoneyMarket
        '
        Me.txtMoneyMarket.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoneyMarket.Location = New System.Drawing.Point(236, 129)
        Me.txtMoneyMarket.MaxLength = 3
        Me.txtMoneyMarket.Name = "txtMoneyMarket"
        Me.txtMoneyMarket.Size = New System.Drawing.Size(55, 20)
        Me.txtMoneyMarket.TabIndex = 13
        Me.txtMoneyMarket.Text = "0"
        '
        'txtIncome
        '
        Me.txtIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncome.Location = New System.Drawing.Point(236, 108)
        Me.txtIncome.MaxLength = 3
        Me.txtIncome.Name = "txtIncome"
        Me.txtIncome.Size = New System.Drawing.Size(55, 20)
        Me.txtIncome.TabIndex = 11
        Me.txtIncome.Text = "0"
        '
        'txtMultiBalaced
        '
        Me.txtMultiBalaced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMultiBalaced.Location = New System.Drawing.Point(236, 87)
        Me.txtMultiBalaced.MaxLength = 3
        Me.txtMultiBalaced.Name = "txtMultiBalaced"
        Me.txtMultiBalaced.Size = New System.Drawing.Size(55, 20)
        Me.txtMultiBalaced.TabIndex = 9
        Me.txtMultiBalaced.Text = "0"
        '
        'txtMultiCapGrowth
        '
        Me.txtMultiCapGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMultiCapGrowth.Location = New System.Drawing.Point(236, 3)
        Me.txtMultiCapGrowth.MaxLength = 3
        Me.txtMultiCapGrowth.Name = "txtMultiCapGrowth"
        Me.txtMultiCapGrowth.Size = New System.Drawing.Size(55, 20)
        Me.txtMultiCapGrowth.TabIndex = 1
        Me.txtMultiCapGrowth.Text = "0"
        '
        'lblFRDPreserver
        '
        Me.lblFRDPreserver.BackColor = System.Drawing.Color.White
        Me.lblFRDPreserver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDPreserver.Location = New System.Drawing.Point(4, 131)
        Me.lblFRDPreserver.Name = "lblFRDPreserver"
        Me.lblFRDPreserver.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDPreserver.TabIndex = 12
        Me.lblFRDPreserver.Text = "g) Money Market Fund"
        '
        'lblFRDProtecter
        '
        Me.lblFRDProtecter.BackColor = System.Drawing.Color.White
        Me.lblFRDProtecter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDProtecter.Location = New System.Drawing.Point(4, 110)
        Me.lblFRDProtecter.Name = "lblFRDProtecter"
        Me.lblFRDProtecter.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDProtecter.TabIndex = 10
        Me.lblFRDProtecter.Text = "f)  Income Fund"
        '
        'lblFRDBalanced
        '
        Me.lblFRDBalanced.BackColor = System.Drawing.Color.White
        Me.lblFRDBalanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDBalanced.Location = New System.Drawing.Point(4, 89)
        Me.lblFRDBalanced.Name = "lblFRDBalanced"
        Me.lblFRDBalanced.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDBalanced.TabIndex = 8
        Me.lblFRDBalanced.Text = "e)  Multi Cap Balanced Fund"
        '
        'lblFRDGrowth
        '
        Me.lblFRDGrowth.BackColor = System.Drawing.Color.White
        Me.lblFRDGrowth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDGrowth.Location = New System.Drawing.Point(4, 5)
        Me.lblFRDGrowth.Name = "lblFRDGrowth"
        Me.lblFRDGrowth.Size = New System.Drawing.Size(226, 16)
        Me.lblFRDGrowth.TabIndex = 0
        Me.lblFRDGrowth.Text = "a)  Multi Cap Growth Fund"
        '
        'cmbPODPortfolioStratergy
        '
        Me.cmbPODPortfolioStratergy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPortfolioStratergy.ItemHeight = 13
        Me.cmbPODPortfolioStratergy.Items.AddRange(New Object() {"Trigger", "Fixed"})
        Me.cmbPODPortfolioStratergy.Location = New System.Drawing.Point(160, 142)
        Me.cmbPODPortfolioStratergy.Name = "cmbPODPortfolioStratergy"
        Me.cmbPODPortfolioStratergy.Size = New System.Drawing.Size(174, 21)
        Me.cmbPODPortfolioStratergy.TabIndex = 48
        '
        'lblPODPortfolioStratergy
        '
        Me.lblPODPortfolioStratergy.BackColor = System.Drawing.Color.White
        Me.lblPODPortfolioStratergy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPortfolioStratergy.Location = New System.Drawing.Point(6, 146)
        Me.lblPODPortfolioStratergy.Name = "lblPODPortfolioStratergy"
        Me.lblPODPortfolioStratergy.Size = New System.Drawing.Size(152, 16)
        Me.lblPODPortfolioStratergy.TabIndex = 47
        Me.lblPODPortfolioStratergy.Text = "Choice of Portfolio Stratergy"
        '
        'chkFRDRGF
        '
        Me.chkFRDRGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRGF.Location = New System.Drawing.Point(8, 200)
        Me.chkFRDRGF.Name = "chkFRDRGF"
        Me.chkFRDRGF.Size = New System.Drawing.Size(270, 18)
        Me.chkFRDRGF.TabIndex = 46
        Me.chkFRDRGF.Text = "Return Guarantee Fund*"
        Me.chkFRDRGF.Visible = False
        '
        'txtFRDRiderTerm2
        '
        Me.txtFRDRiderTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm2.Location = New System.Drawing.Point(643, 246)
        Me.txtFRDRiderTerm2.MaxLength = 2
        Me.txtFRDRiderTerm2.Name = "txtFRDRiderTerm2"
        Me.txtFRDRiderTerm2.ReadOnly = True
        Me.txtFRDRiderTerm2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm2.TabIndex = 40
        Me.txtFRDRiderTerm2.TabStop = False
        Me.txtFRDRiderTerm2.Text = ""
        '
        'txtFRDRiderTerm1
        '
        Me.txtFRDRiderTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderTerm1.Location = New System.Drawing.Point(642, 225)
        Me.txtFRDRiderTerm1.MaxLength = 2
        Me.txtFRDRiderTerm1.Name = "txtFRDRiderTerm1"
        Me.txtFRDRiderTerm1.ReadOnly = True
        Me.txtFRDRiderTerm1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderTerm1.TabIndex = 37
        Me.txtFRDRiderTerm1.TabStop = False
        Me.txtFRDRiderTerm1.Text = ""
        '
        'txtFRDRiderSA2
        '
        Me.txtFRDRiderSA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA2.Location = New System.Drawing.Point(553, 247)
        Me.txtFRDRiderSA2.MaxLength = 9
        Me.txtFRDRiderSA2.Name = "txtFRDRiderSA2"
        Me.txtFRDRiderSA2.ReadOnly = True
        Me.txtFRDRiderSA2.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA2.TabIndex = 39
        Me.txtFRDRiderSA2.TabStop = False
        Me.txtFRDRiderSA2.Text = ""
        '
        'txtFRDRiderSA1
        '
        Me.txtFRDRiderSA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRDRiderSA1.Location = New System.Drawing.Point(553, 225)
        Me.txtFRDRiderSA1.MaxLength = 9
        Me.txtFRDRiderSA1.Name = "txtFRDRiderSA1"
        Me.txtFRDRiderSA1.ReadOnly = True
        Me.txtFRDRiderSA1.Size = New System.Drawing.Size(79, 20)
        Me.txtFRDRiderSA1.TabIndex = 36
        Me.txtFRDRiderSA1.TabStop = False
        Me.txtFRDRiderSA1.Text = ""
        '
        'lblFRDinfo3
        '
        Me.lblFRDinfo3.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo3.Location = New System.Drawing.Point(643, 204)
        Me.lblFRDinfo3.Name = "lblFRDinfo3"
        Me.lblFRDinfo3.Size = New System.Drawing.Size(77, 17)
        Me.lblFRDinfo3.TabIndex = 45
        Me.lblFRDinfo3.Text = "Rider Term"
        '
        'lblFRDinfo2
        '
        Me.lblFRDinfo2.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo2.Location = New System.Drawing.Point(553, 204)
        Me.lblFRDinfo2.Name = "lblFRDinfo2"
        Me.lblFRDinfo2.Size = New System.Drawing.Size(76, 17)
        Me.lblFRDinfo2.TabIndex = 44
        Me.lblFRDinfo2.Text = "Rider SA"
        '
        'chkFRDRider2
        '
        Me.chkFRDRider2.BackColor = System.Drawing.Color.White
        Me.chkFRDRider2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider2.Location = New System.Drawing.Point(320, 246)
        Me.chkFRDRider2.Name = "chkFRDRider2"
        Me.chkFRDRider2.Size = New System.Drawing.Size(228, 16)
        Me.chkFRDRider2.TabIndex = 38
        Me.chkFRDRider2.Text = "Critical Illness Benefit Rider"
        '
        'chkFRDRider1
        '
        Me.chkFRDRider1.BackColor = System.Drawing.Color.White
        Me.chkFRDRider1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRDRider1.Location = New System.Drawing.Point(320, 225)
        Me.chkFRDRider1.Name = "chkFRDRider1"
        Me.chkFRDRider1.Size = New System.Drawing.Size(227, 16)
        Me.chkFRDRider1.TabIndex = 35
        Me.chkFRDRider1.Text = "Accidental Death and Disability Benefit Rider"
        '
        'lblFRDinfo1
        '
        Me.lblFRDinfo1.BackColor = System.Drawing.Color.White
        Me.lblFRDinfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDinfo1.Location = New System.Drawing.Point(6, 183)
        Me.lblFRDinfo1.Name = "lblFRDinfo1"
        Me.lblFRDinfo1.Size = New System.Drawing.Size(198, 16)
        Me.lblFRDinfo1.TabIndex = 20
        Me.lblFRDinfo1.Text = "Fund Allocation"
        '
        'lblFRDMain
        '
        Me.lblFRDMain.BackColor = System.Drawing.Color.White
        Me.lblFRDMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFRDMain.Location = New System.Drawing.Point(4, 165)
        Me.lblFRDMain.Name = "lblFRDMain"
        Me.lblFRDMain.Size = New System.Drawing.Size(752, 16)
        Me.lblFRDMain.TabIndex = 19
        Me.lblFRDMain.Text = "Please Enter Fund and Rider Details"
        '
        'txtPODTotalFirstPremium
        '
        Me.txtPODTotalFirstPremium.Enabled = False
        Me.txtPODTotalFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODTotalFirstPremium.Location = New System.Drawing.Point(402, 96)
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
        Me.lblPODTotalFirstPremium.Location = New System.Drawing.Point(285, 96)
        Me.lblPODTotalFirstPremium.Name = "lblPODTotalFirstPremium"
        Me.lblPODTotalFirstPremium.Size = New System.Drawing.Size(107, 20)
        Me.lblPODTotalFirstPremium.TabIndex = 15
        Me.lblPODTotalFirstPremium.Text = "Total First Premium"
        '
        'lblPODECSCity
        '
        Me.lblPODECSCity.BackColor = System.Drawing.Color.White
        Me.lblPODECSCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODECSCity.Location = New System.Drawing.Point(254, 49)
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
        Me.cmbPODECSCity.Location = New System.Drawing.Point(311, 49)
        Me.cmbPODECSCity.Name = "cmbPODECSCity"
        Me.cmbPODECSCity.Size = New System.Drawing.Size(156, 21)
        Me.cmbPODECSCity.TabIndex = 5
        Me.cmbPODECSCity.Visible = False
        '
        'txtPODSumAssured
        '
        Me.txtPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODSumAssured.Location = New System.Drawing.Point(402, 120)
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
        Me.txtPODAnnualPremium.Location = New System.Drawing.Point(101, 120)
        Me.txtPODAnnualPremium.Name = "txtPODAnnualPremium"
        Me.txtPODAnnualPremium.ReadOnly = True
        Me.txtPODAnnualPremium.Size = New System.Drawing.Size(92, 20)
        Me.txtPODAnnualPremium.TabIndex = 14
        Me.txtPODAnnualPremium.TabStop = False
        Me.txtPODAnnualPremium.Text = "0"
        '
        'cmbPODTermofIllustration
        '
        Me.cmbPODTermofIllustration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODTermofIllustration.ItemHeight = 13
        Me.cmbPODTermofIllustration.Location = New System.Drawing.Point(302, 73)
        Me.cmbPODTermofIllustration.Name = "cmbPODTermofIllustration"
        Me.cmbPODTermofIllustration.Size = New System.Drawing.Size(71, 21)
        Me.cmbPODTermofIllustration.TabIndex = 9
        '
        'cmbPODPaymentMode
        '
        Me.cmbPODPaymentMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPODPaymentMode.ItemHeight = 13
        Me.cmbPODPaymentMode.Location = New System.Drawing.Point(101, 49)
        Me.cmbPODPaymentMode.Name = "cmbPODPaymentMode"
        Me.cmbPODPaymentMode.Size = New System.Drawing.Size(140, 21)
        Me.cmbPODPaymentMode.TabIndex = 3
        '
        'txtPODModalPremium
        '
        Me.txtPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPODModalPremium.Location = New System.Drawing.Point(102, 73)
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
        Me.lblPODInfo.Location = New System.Drawing.Point(4, 96)
        Me.lblPODInfo.Name = "lblPODInfo"
        Me.lblPODInfo.Size = New System.Drawing.Size(262, 20)
        Me.lblPODInfo.TabIndex = 12
        Me.lblPODInfo.Text = "Indicate this Amount as ""Premium"" on App form"
        '
        'lblPODSumAssured
        '
        Me.lblPODSumAssured.BackColor = System.Drawing.Color.White
        Me.lblPODSumAssured.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODSumAssured.Location = New System.Drawing.Point(285, 120)
        Me.lblPODSumAssured.Name = "lblPODSumAssured"
        Me.lblPODSumAssured.Size = New System.Drawing.Size(109, 20)
        Me.lblPODSumAssured.TabIndex = 17
        Me.lblPODSumAssured.Text = "Sum Assured"
        '
        'lblPODAnnualPremium
        '
        Me.lblPODAnnualPremium.BackColor = System.Drawing.Color.White
        Me.lblPODAnnualPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODAnnualPremium.Location = New System.Drawing.Point(4, 120)
        Me.lblPODAnnualPremium.Name = "lblPODAnnualPremium"
        Me.lblPODAnnualPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODAnnualPremium.TabIndex = 13
        Me.lblPODAnnualPremium.Text = "Annual Premium"
        '
        'lblPODTermofIllustration
        '
        Me.lblPODTermofIllustration.BackColor = System.Drawing.Color.White
        Me.lblPODTermofIllustration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODTermofIllustration.Location = New System.Drawing.Point(198, 73)
        Me.lblPODTermofIllustration.Name = "lblPODTermofIllustration"
        Me.lblPODTermofIllustration.Size = New System.Drawing.Size(99, 20)
        Me.lblPODTermofIllustration.TabIndex = 8
        Me.lblPODTermofIllustration.Text = "Term of Illustration"
        '
        'lblPODModalPremium
        '
        Me.lblPODModalPremium.BackColor = System.Drawing.Color.White
        Me.lblPODModalPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODModalPremium.Location = New System.Drawing.Point(4, 73)
        Me.lblPODModalPremium.Name = "lblPODModalPremium"
        Me.lblPODModalPremium.Size = New System.Drawing.Size(89, 20)
        Me.lblPODModalPremium.TabIndex = 6
        Me.lblPODModalPremium.Text = "Modal Premium"
        '
        'lblPODPaymentMode
        '
        Me.lblPODPaymentMode.BackColor = System.Drawing.Color.White
        Me.lblPODPaymentMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODPaymentMode.Location = New System.Drawing.Point(4, 49)
        Me.lblPODPaymentMode.Name = "lblPODPaymentMode"
        Me.lblPODPaymentMode.Size = New System.Drawing.Size(89, 22)
        Me.lblPODPaymentMode.TabIndex = 2
        Me.lblPODPaymentMode.Text = "Payment Mode"
        '
        'lblPODInfoMain
        '
        Me.lblPODInfoMain.BackColor = System.Drawing.Color.White
        Me.lblPODInfoMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPODInfoMain.Location = New System.Drawing.Point(8, 29)
        Me.lblPODInfoMain.Name = "lblPODInfoMain"
        Me.lblPODInfoMain.Size = New System.Drawing.Size(736, 16)
        Me.lblPODInfoMain.TabIndex = 1
        Me.lblPODInfoMain.Text = "Please Enter Product Details"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(8, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(736, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "OBTERO Pru Ace (U75)"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnGenerateQPE
        '
        Me.btnGenerateQPE.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateQPE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateQPE.Location = New System.Drawing.Point(400, 384)
        Me.btnGenerateQPE.Name = "btnGenerateQPE"
        Me.btnGenerateQPE.Size = New System.Drawing.Size(144, 23)
        Me.btnGenerateQPE.TabIndex = 118
        Me.btnGenerateQPE.Text = "Generate InstaQuote"
        '
        'lblPayModefpd
        '
        Me.lblPayModefpd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPayModefpd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayModefpd.Location = New System.Drawing.Point(344, 496)
        Me.lblPayModefpd.Name = "lblPayModefpd"
        Me.lblPayModefpd.Size = New System.Drawing.Size(152, 14)
        Me.lblPayModefpd.TabIndex = 138
        Me.lblPayModefpd.Text = "Mode of First Premium Payment"
        '
        'txtLACollectedFirstPremium
        '
        Me.txtLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLACollectedFirstPremium.Location = New System.Drawing.Point(240, 488)
        Me.txtLACollectedFirstPremium.MaxLength = 10
        Me.txtLACollectedFirstPremium.Name = "txtLACollectedFirstPremium"
        Me.txtLACollectedFirstPremium.Size = New System.Drawing.Size(98, 20)
        Me.txtLACollectedFirstPremium.TabIndex = 133
        Me.TotalFPD = ""
        '
        'lblLACollectedFirstPremium
        '
        Me.lblLACollectedFirstPremium.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLACollectedFirstPremium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLACollectedFirstPremium.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLACollectedFirstPremium.Location = New System.Drawing.Point(104, 488)
        Me.lblLACollectedFirstPremium.Name = "lblLACollectedFirstPremium"
        Me.lblLACollectedFirstPremium.Size = New System.Drawing.Size(126, 26)
        Me.lblLACollectedFirstPremium.TabIndex = 132
        Me.lblLACollectedFirstPremium.Text = "Collected Product First Premium Deposit"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Gray
        Me.btnDelete.Location = New System.Drawing.Point(16, 496)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 22)
        Me.btnDelete.TabIndex = 137
        Me.btnDelete.Text = "Delete"
        '
        'cmbLAPayModeFPD
        '
        Me.cmbLAPayModeFPD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAPayModeFPD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbLAPayModeFPD.Location = New System.Drawing.Point(504, 488)
        Me.cmbLAPayModeFPD.Name = "cmbLAPayModeFPD"
        Me.cmbLAPayModeFPD.Size = New System.Drawing.Size(100, 21)
        Me.cmbLAPayModeFPD.TabIndex = 139
        '
        'chkLANomProposerAppointee
        '
        Me.chkLANomProposerAppointee.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLANomProposerAppointee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLANomProposerAppointee.Location = New System.Drawing.Point(608, 496)
        Me.chkLANomProposerAppointee.Name = "chkLANomProposerAppointee"
        Me.chkLANomProposerAppointee.Size = New System.Drawing.Size(144, 14)
        Me.chkLANomProposerAppointee.TabIndex = 136
        Me.chkLANomProposerAppointee.Text = "Nom / Proposer / Appointee"
        '
        'chkLAHtWt
        '
        Me.chkLAHtWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAHtWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAHtWt.Location = New System.Drawing.Point(608, 480)
        Me.chkLAHtWt.Name = "chkLAHtWt"
        Me.chkLAHtWt.Size = New System.Drawing.Size(144, 16)
        Me.chkLAHtWt.TabIndex = 135
        Me.chkLAHtWt.Text = "Ht / Wt & Med Qs Answered"
        '
        'chkLAEBIProofProvided
        '
        Me.chkLAEBIProofProvided.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLAEBIProofProvided.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLAEBIProofProvided.Location = New System.Drawing.Point(608, 464)
        Me.chkLAEBIProofProvided.Name = "chkLAEBIProofProvided"
        Me.chkLAEBIProofProvided.Size = New System.Drawing.Size(144, 16)
        Me.chkLAEBIProofProvided.TabIndex = 134
        Me.chkLAEBIProofProvided.Text = "Signed BI Provided"
        '
        'lblLAPinCode
        '
        Me.lblLAPinCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAPinCode.Location = New System.Drawing.Point(504, 464)
        Me.lblLAPinCode.Name = "lblLAPinCode"
        Me.lblLAPinCode.Size = New System.Drawing.Size(52, 16)
        Me.lblLAPinCode.TabIndex = 130
        Me.lblLAPinCode.Text = "Pin Code"
        '
        'txtLAPinCode
        '
        Me.txtLAPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAPinCode.Location = New System.Drawing.Point(560, 464)
        Me.txtLAPinCode.MaxLength = 6
        Me.txtLAPinCode.Name = "txtLAPinCode"
        Me.txtLAPinCode.Size = New System.Drawing.Size(46, 20)
        Me.txtLAPinCode.TabIndex = 131
        Me.PinCode = ""
        '
        'lblLAMICRCode
        '
        Me.lblLAMICRCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMICRCode.Location = New System.Drawing.Point(264, 464)
        Me.lblLAMICRCode.Name = "lblLAMICRCode"
        Me.lblLAMICRCode.Size = New System.Drawing.Size(164, 14)
        Me.lblLAMICRCode.TabIndex = 128
        Me.lblLAMICRCode.Text = "MICR Code from ECS Mandate"
        '
        'txtLAMICRCode
        '
        Me.txtLAMICRCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAMICRCode.Location = New System.Drawing.Point(432, 464)
        Me.txtLAMICRCode.MaxLength = 9
        Me.txtLAMICRCode.Name = "txtLAMICRCode"
        Me.txtLAMICRCode.Size = New System.Drawing.Size(72, 20)
        Me.txtLAMICRCode.TabIndex = 129
        Me.MicrCode = ""
        '
        'lblLAIncomeProof
        '
        Me.lblLAIncomeProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIncomeProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIncomeProof.Location = New System.Drawing.Point(8, 464)
        Me.lblLAIncomeProof.Name = "lblLAIncomeProof"
        Me.lblLAIncomeProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIncomeProof.TabIndex = 126
        Me.lblLAIncomeProof.Text = "Income Proof"
        '
        'lblLAApplicationNo
        '
        Me.lblLAApplicationNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAApplicationNo.Location = New System.Drawing.Point(16, 432)
        Me.lblLAApplicationNo.Name = "lblLAApplicationNo"
        Me.lblLAApplicationNo.Size = New System.Drawing.Size(110, 16)
        Me.lblLAApplicationNo.TabIndex = 120
        Me.lblLAApplicationNo.Text = "Application Form No."
        '
        'txtLAApplicationNo
        '
        Me.txtLAApplicationNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAApplicationNo.Location = New System.Drawing.Point(128, 432)
        Me.txtLAApplicationNo.MaxLength = 15
        Me.txtLAApplicationNo.Name = "txtLAApplicationNo"
        Me.txtLAApplicationNo.Size = New System.Drawing.Size(68, 20)
        Me.txtLAApplicationNo.TabIndex = 121
        Me.AppNo = ""
        '
        'lblLAAddressProof
        '
        Me.lblLAAddressProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAAddressProof.Location = New System.Drawing.Point(200, 432)
        Me.lblLAAddressProof.Name = "lblLAAddressProof"
        Me.lblLAAddressProof.Size = New System.Drawing.Size(110, 16)
        Me.lblLAAddressProof.TabIndex = 122
        Me.lblLAAddressProof.Text = "Address/Photo Proof"
        '
        'cmbLAAddressProof
        '
        Me.cmbLAAddressProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAAddressProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAAddressProof.ItemHeight = 13
        Me.cmbLAAddressProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAAddressProof.Location = New System.Drawing.Point(312, 432)
        Me.cmbLAAddressProof.Name = "cmbLAAddressProof"
        Me.cmbLAAddressProof.Size = New System.Drawing.Size(176, 21)
        Me.cmbLAAddressProof.TabIndex = 123
        '
        'lblLAIdentityProof
        '
        Me.lblLAIdentityProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAIdentityProof.Location = New System.Drawing.Point(488, 432)
        Me.lblLAIdentityProof.Name = "lblLAIdentityProof"
        Me.lblLAIdentityProof.Size = New System.Drawing.Size(72, 14)
        Me.lblLAIdentityProof.TabIndex = 124
        Me.lblLAIdentityProof.Text = "Identity Proof"
        '
        'cmbLAIdentityProof
        '
        Me.cmbLAIdentityProof.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLAIdentityProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLAIdentityProof.ItemHeight = 13
        Me.cmbLAIdentityProof.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbLAIdentityProof.Location = New System.Drawing.Point(560, 432)
        Me.cmbLAIdentityProof.Name = "cmbLAIdentityProof"
        Me.cmbLAIdentityProof.Size = New System.Drawing.Size(196, 21)
        Me.cmbLAIdentityProof.TabIndex = 125
        '
        'lblLAMain
        '
        Me.lblLAMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblLAMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLAMain.Location = New System.Drawing.Point(8, 416)
        Me.lblLAMain.Name = "lblLAMain"
        Me.lblLAMain.Size = New System.Drawing.Size(752, 112)
        Me.lblLAMain.TabIndex = 42
        Me.lblLAMain.Text = "Please Enter Additional Fields for Login Assistant (To be filled up by Advisors/F" & _
            "SCs/UMs)"
        '
        'btnGenerateEBI
        '
        Me.btnGenerateEBI.BackColor = System.Drawing.Color.Gray
        Me.btnGenerateEBI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateEBI.Location = New System.Drawing.Point(546, 384)
        Me.btnGenerateEBI.Name = "btnGenerateEBI"
        Me.btnGenerateEBI.Size = New System.Drawing.Size(136, 23)
        Me.btnGenerateEBI.TabIndex = 119
        Me.btnGenerateEBI.Text = "Generate EBI"
        '
        'Ace
        '
        Me.Controls.Add(Me.GPLTG)
        Me.Name = "Ace"
        Me.Size = New System.Drawing.Size(768, 536)
        Me.GPLTG.ResumeLayout(False)
        Me.pnlFundAllocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
