<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ACR
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.NotApplicableCheckBox = New System.Windows.Forms.CheckBox
        Me.otherremarksTextBox = New System.Windows.Forms.TextBox
        Me.incomedetailsSalariedTextBox = New System.Windows.Forms.TextBox
        Me.anyotherriskTextBox = New System.Windows.Forms.TextBox
        Me.incomeproofothersTextBox = New System.Windows.Forms.TextBox
        Me.medicalTextBox = New System.Windows.Forms.TextBox
        Me.historyTextBox = New System.Windows.Forms.TextBox
        Me.mentalTextBox = New System.Windows.Forms.TextBox
        Me.physicalhandicapTextBox = New System.Windows.Forms.TextBox
        Me.incomedetailstotalTextBox = New System.Windows.Forms.TextBox
        Me.incomedetailsothersTextBox = New System.Windows.Forms.TextBox
        Me.incomedetailsagricultureTextBox = New System.Windows.Forms.TextBox
        Me.incomedetailsbusinessTextBox = New System.Windows.Forms.TextBox
        Me.livestobeinsuredreleatedtoyouYesTextBox = New System.Windows.Forms.TextBox
        Me.livestobeinsuredTextBox = New System.Windows.Forms.TextBox
        Me.natureofworkTextBox = New System.Windows.Forms.TextBox
        Me.purposeofinsuranceTextBox = New System.Windows.Forms.TextBox
        Me.incomedetailssalariedLabel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.medicalLabel = New System.Windows.Forms.Label
        Me.historyLabel = New System.Windows.Forms.Label
        Me.mentalLabel = New System.Windows.Forms.Label
        Me.physicalhandicapLabel = New System.Windows.Forms.Label
        Me.incomeproofComboBox = New System.Windows.Forms.ComboBox
        Me.incomeproofLabel = New System.Windows.Forms.Label
        Me.personaldetailsvehicleComboBox = New System.Windows.Forms.ComboBox
        Me.personaldetailshouseComboBox = New System.Windows.Forms.ComboBox
        Me.personaldetailsvehicleLabel = New System.Windows.Forms.Label
        Me.personaldetailshouseLabel = New System.Windows.Forms.Label
        Me.incomedetailstotalLabel = New System.Windows.Forms.Label
        Me.incomedetailsothersLabel = New System.Windows.Forms.Label
        Me.incomedetailsagricultureLabel = New System.Windows.Forms.Label
        Me.incomedetailsbusinessLabel = New System.Windows.Forms.Label
        Me.livestobeinsuredreleatedtoyouYesLabel = New System.Windows.Forms.Label
        Me.livestobeinsuredreleatedtoyouRadioButtonNo = New System.Windows.Forms.RadioButton
        Me.livestobeinsuredreleatedtoyouRadioButtonYes = New System.Windows.Forms.RadioButton
        Me.howlonglivestobeinsuredinMonthesLabel = New System.Windows.Forms.Label
        Me.howlonglivestobeinsuredinYearsLabel = New System.Windows.Forms.Label
        Me.howlonglivestobeinsuredinMonthesComboBox = New System.Windows.Forms.ComboBox
        Me.howlonglivestobeinsuredinYearsComboBox = New System.Windows.Forms.ComboBox
        Me.natureofproposalComboBox = New System.Windows.Forms.ComboBox
        Me.medicalCheckBox = New System.Windows.Forms.CheckBox
        Me.historyCheckBox = New System.Windows.Forms.CheckBox
        Me.mentalCheckBox = New System.Windows.Forms.CheckBox
        Me.physicalhandicapCheckBox = New System.Windows.Forms.CheckBox
        Me.submitButton = New System.Windows.Forms.Button
        Me.cancelBtn = New System.Windows.Forms.Button
        Me.generalhealthdetailsLabel = New System.Windows.Forms.Label
        Me.personaldetailsLabel = New System.Windows.Forms.Label
        Me.incomedetailsLabel = New System.Windows.Forms.Label
        Me.livestobeinsuredreleatedtoyouLabel = New System.Windows.Forms.Label
        Me.howlonglivestobeinsuredLabel = New System.Windows.Forms.Label
        Me.detail1Label = New System.Windows.Forms.Label
        Me.detail4Label = New System.Windows.Forms.Label
        Me.detail3Label = New System.Windows.Forms.Label
        Me.detail2Label = New System.Windows.Forms.Label
        Me.livestobeinsuredLabel = New System.Windows.Forms.Label
        Me.natureofworkLabel = New System.Windows.Forms.Label
        Me.purposeofinsuranceLabel = New System.Windows.Forms.Label
        Me.natureofproposalLabel = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.NotApplicableCheckBox)
        Me.Panel1.Controls.Add(Me.otherremarksTextBox)
        Me.Panel1.Controls.Add(Me.incomedetailsSalariedTextBox)
        Me.Panel1.Controls.Add(Me.anyotherriskTextBox)
        Me.Panel1.Controls.Add(Me.incomeproofothersTextBox)
        Me.Panel1.Controls.Add(Me.medicalTextBox)
        Me.Panel1.Controls.Add(Me.historyTextBox)
        Me.Panel1.Controls.Add(Me.mentalTextBox)
        Me.Panel1.Controls.Add(Me.physicalhandicapTextBox)
        Me.Panel1.Controls.Add(Me.incomedetailstotalTextBox)
        Me.Panel1.Controls.Add(Me.incomedetailsothersTextBox)
        Me.Panel1.Controls.Add(Me.incomedetailsagricultureTextBox)
        Me.Panel1.Controls.Add(Me.incomedetailsbusinessTextBox)
        Me.Panel1.Controls.Add(Me.livestobeinsuredreleatedtoyouYesTextBox)
        Me.Panel1.Controls.Add(Me.livestobeinsuredTextBox)
        Me.Panel1.Controls.Add(Me.natureofworkTextBox)
        Me.Panel1.Controls.Add(Me.purposeofinsuranceTextBox)
        Me.Panel1.Controls.Add(Me.incomedetailssalariedLabel)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.medicalLabel)
        Me.Panel1.Controls.Add(Me.historyLabel)
        Me.Panel1.Controls.Add(Me.mentalLabel)
        Me.Panel1.Controls.Add(Me.physicalhandicapLabel)
        Me.Panel1.Controls.Add(Me.incomeproofComboBox)
        Me.Panel1.Controls.Add(Me.incomeproofLabel)
        Me.Panel1.Controls.Add(Me.personaldetailsvehicleComboBox)
        Me.Panel1.Controls.Add(Me.personaldetailshouseComboBox)
        Me.Panel1.Controls.Add(Me.personaldetailsvehicleLabel)
        Me.Panel1.Controls.Add(Me.personaldetailshouseLabel)
        Me.Panel1.Controls.Add(Me.incomedetailstotalLabel)
        Me.Panel1.Controls.Add(Me.incomedetailsothersLabel)
        Me.Panel1.Controls.Add(Me.incomedetailsagricultureLabel)
        Me.Panel1.Controls.Add(Me.incomedetailsbusinessLabel)
        Me.Panel1.Controls.Add(Me.livestobeinsuredreleatedtoyouYesLabel)
        Me.Panel1.Controls.Add(Me.livestobeinsuredreleatedtoyouRadioButtonNo)
        Me.Panel1.Controls.Add(Me.livestobeinsuredreleatedtoyouRadioButtonYes)
        Me.Panel1.Controls.Add(Me.howlonglivestobeinsuredinMonthesLabel)
        Me.Panel1.Controls.Add(Me.howlonglivestobeinsuredinYearsLabel)
        Me.Panel1.Controls.Add(Me.howlonglivestobeinsuredinMonthesComboBox)
        Me.Panel1.Controls.Add(Me.howlonglivestobeinsuredinYearsComboBox)
        Me.Panel1.Controls.Add(Me.natureofproposalComboBox)
        Me.Panel1.Controls.Add(Me.medicalCheckBox)
        Me.Panel1.Controls.Add(Me.historyCheckBox)
        Me.Panel1.Controls.Add(Me.mentalCheckBox)
        Me.Panel1.Controls.Add(Me.physicalhandicapCheckBox)
        Me.Panel1.Controls.Add(Me.submitButton)
        Me.Panel1.Controls.Add(Me.cancelBtn)
        Me.Panel1.Controls.Add(Me.generalhealthdetailsLabel)
        Me.Panel1.Controls.Add(Me.personaldetailsLabel)
        Me.Panel1.Controls.Add(Me.incomedetailsLabel)
        Me.Panel1.Controls.Add(Me.livestobeinsuredreleatedtoyouLabel)
        Me.Panel1.Controls.Add(Me.howlonglivestobeinsuredLabel)
        Me.Panel1.Controls.Add(Me.detail1Label)
        Me.Panel1.Controls.Add(Me.detail4Label)
        Me.Panel1.Controls.Add(Me.detail3Label)
        Me.Panel1.Controls.Add(Me.detail2Label)
        Me.Panel1.Controls.Add(Me.livestobeinsuredLabel)
        Me.Panel1.Controls.Add(Me.natureofworkLabel)
        Me.Panel1.Controls.Add(Me.purposeofinsuranceLabel)
        Me.Panel1.Controls.Add(Me.natureofproposalLabel)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(774, 561)
        Me.Panel1.TabIndex = 0
        '
        'NotApplicableCheckBox
        '
        Me.NotApplicableCheckBox.Location = New System.Drawing.Point(33, 366)
        Me.NotApplicableCheckBox.Name = "NotApplicableCheckBox"
        Me.NotApplicableCheckBox.Size = New System.Drawing.Size(210, 18)
        Me.NotApplicableCheckBox.TabIndex = 51
        Me.NotApplicableCheckBox.Text = "(e) Not Applicable"
        '
        'otherremarksTextBox
        '
        Me.otherremarksTextBox.Location = New System.Drawing.Point(337, 453)
        Me.otherremarksTextBox.Name = "otherremarksTextBox"
        Me.otherremarksTextBox.Size = New System.Drawing.Size(428, 20)
        Me.otherremarksTextBox.TabIndex = 56
        Me.otherremarksTextBox.Text = ""
        '
        'incomedetailsSalariedTextBox
        '
        Me.incomedetailsSalariedTextBox.Location = New System.Drawing.Point(337, 192)
        Me.incomedetailsSalariedTextBox.MaxLength = 9
        Me.incomedetailsSalariedTextBox.Name = "incomedetailsSalariedTextBox"
        Me.incomedetailsSalariedTextBox.Size = New System.Drawing.Size(75, 20)
        Me.incomedetailsSalariedTextBox.TabIndex = 21
        Me.incomedetailsSalariedTextBox.Text = "0"
        '
        'anyotherriskTextBox
        '
        Me.anyotherriskTextBox.Location = New System.Drawing.Point(337, 432)
        Me.anyotherriskTextBox.MaxLength = 100
        Me.anyotherriskTextBox.Name = "anyotherriskTextBox"
        Me.anyotherriskTextBox.Size = New System.Drawing.Size(428, 20)
        Me.anyotherriskTextBox.TabIndex = 54
        Me.anyotherriskTextBox.Text = ""
        '
        'incomeproofothersTextBox
        '
        Me.incomeproofothersTextBox.Location = New System.Drawing.Point(569, 217)
        Me.incomeproofothersTextBox.MaxLength = 100
        Me.incomeproofothersTextBox.Name = "incomeproofothersTextBox"
        Me.incomeproofothersTextBox.Size = New System.Drawing.Size(196, 20)
        Me.incomeproofothersTextBox.TabIndex = 32
        Me.incomeproofothersTextBox.Text = ""
        Me.incomeproofothersTextBox.Visible = False
        '
        'medicalTextBox
        '
        Me.medicalTextBox.Location = New System.Drawing.Point(337, 345)
        Me.medicalTextBox.MaxLength = 100
        Me.medicalTextBox.Name = "medicalTextBox"
        Me.medicalTextBox.Size = New System.Drawing.Size(428, 20)
        Me.medicalTextBox.TabIndex = 50
        Me.medicalTextBox.Text = ""
        Me.medicalTextBox.Visible = False
        '
        'historyTextBox
        '
        Me.historyTextBox.Location = New System.Drawing.Point(337, 324)
        Me.historyTextBox.MaxLength = 100
        Me.historyTextBox.Name = "historyTextBox"
        Me.historyTextBox.Size = New System.Drawing.Size(428, 20)
        Me.historyTextBox.TabIndex = 47
        Me.historyTextBox.Text = ""
        Me.historyTextBox.Visible = False
        '
        'mentalTextBox
        '
        Me.mentalTextBox.Location = New System.Drawing.Point(337, 303)
        Me.mentalTextBox.MaxLength = 100
        Me.mentalTextBox.Name = "mentalTextBox"
        Me.mentalTextBox.Size = New System.Drawing.Size(428, 20)
        Me.mentalTextBox.TabIndex = 44
        Me.mentalTextBox.Text = ""
        Me.mentalTextBox.Visible = False
        '
        'physicalhandicapTextBox
        '
        Me.physicalhandicapTextBox.Location = New System.Drawing.Point(337, 282)
        Me.physicalhandicapTextBox.MaxLength = 100
        Me.physicalhandicapTextBox.Name = "physicalhandicapTextBox"
        Me.physicalhandicapTextBox.Size = New System.Drawing.Size(428, 20)
        Me.physicalhandicapTextBox.TabIndex = 41
        Me.physicalhandicapTextBox.Text = ""
        Me.physicalhandicapTextBox.Visible = False
        '
        'incomedetailstotalTextBox
        '
        Me.incomedetailstotalTextBox.Location = New System.Drawing.Point(690, 192)
        Me.incomedetailstotalTextBox.MaxLength = 15
        Me.incomedetailstotalTextBox.Name = "incomedetailstotalTextBox"
        Me.incomedetailstotalTextBox.ReadOnly = True
        Me.incomedetailstotalTextBox.Size = New System.Drawing.Size(75, 20)
        Me.incomedetailstotalTextBox.TabIndex = 29
        Me.incomedetailstotalTextBox.TabStop = False
        Me.incomedetailstotalTextBox.Text = "0"
        '
        'incomedetailsothersTextBox
        '
        Me.incomedetailsothersTextBox.Location = New System.Drawing.Point(590, 192)
        Me.incomedetailsothersTextBox.MaxLength = 10
        Me.incomedetailsothersTextBox.Name = "incomedetailsothersTextBox"
        Me.incomedetailsothersTextBox.Size = New System.Drawing.Size(74, 20)
        Me.incomedetailsothersTextBox.TabIndex = 27
        Me.incomedetailsothersTextBox.Text = "0"
        '
        'incomedetailsagricultureTextBox
        '
        Me.incomedetailsagricultureTextBox.Location = New System.Drawing.Point(506, 192)
        Me.incomedetailsagricultureTextBox.MaxLength = 10
        Me.incomedetailsagricultureTextBox.Name = "incomedetailsagricultureTextBox"
        Me.incomedetailsagricultureTextBox.Size = New System.Drawing.Size(76, 20)
        Me.incomedetailsagricultureTextBox.TabIndex = 25
        Me.incomedetailsagricultureTextBox.Text = "0"
        '
        'incomedetailsbusinessTextBox
        '
        Me.incomedetailsbusinessTextBox.Location = New System.Drawing.Point(421, 192)
        Me.incomedetailsbusinessTextBox.MaxLength = 10
        Me.incomedetailsbusinessTextBox.Name = "incomedetailsbusinessTextBox"
        Me.incomedetailsbusinessTextBox.Size = New System.Drawing.Size(75, 20)
        Me.incomedetailsbusinessTextBox.TabIndex = 23
        Me.incomedetailsbusinessTextBox.Text = "0"
        '
        'livestobeinsuredreleatedtoyouYesTextBox
        '
        Me.livestobeinsuredreleatedtoyouYesTextBox.Location = New System.Drawing.Point(542, 146)
        Me.livestobeinsuredreleatedtoyouYesTextBox.MaxLength = 100
        Me.livestobeinsuredreleatedtoyouYesTextBox.Name = "livestobeinsuredreleatedtoyouYesTextBox"
        Me.livestobeinsuredreleatedtoyouYesTextBox.Size = New System.Drawing.Size(223, 20)
        Me.livestobeinsuredreleatedtoyouYesTextBox.TabIndex = 18
        Me.livestobeinsuredreleatedtoyouYesTextBox.Text = ""
        Me.livestobeinsuredreleatedtoyouYesTextBox.Visible = False
        '
        'livestobeinsuredTextBox
        '
        Me.livestobeinsuredTextBox.Location = New System.Drawing.Point(337, 101)
        Me.livestobeinsuredTextBox.MaxLength = 100
        Me.livestobeinsuredTextBox.Name = "livestobeinsuredTextBox"
        Me.livestobeinsuredTextBox.Size = New System.Drawing.Size(428, 20)
        Me.livestobeinsuredTextBox.TabIndex = 8
        Me.livestobeinsuredTextBox.Text = ""
        '
        'natureofworkTextBox
        '
        Me.natureofworkTextBox.Location = New System.Drawing.Point(337, 77)
        Me.natureofworkTextBox.MaxLength = 100
        Me.natureofworkTextBox.Name = "natureofworkTextBox"
        Me.natureofworkTextBox.Size = New System.Drawing.Size(428, 20)
        Me.natureofworkTextBox.TabIndex = 6
        Me.natureofworkTextBox.Text = ""
        '
        'purposeofinsuranceTextBox
        '
        Me.purposeofinsuranceTextBox.Location = New System.Drawing.Point(337, 51)
        Me.purposeofinsuranceTextBox.MaxLength = 100
        Me.purposeofinsuranceTextBox.Name = "purposeofinsuranceTextBox"
        Me.purposeofinsuranceTextBox.Size = New System.Drawing.Size(428, 20)
        Me.purposeofinsuranceTextBox.TabIndex = 4
        Me.purposeofinsuranceTextBox.Text = ""
        '
        'incomedetailssalariedLabel
        '
        Me.incomedetailssalariedLabel.Location = New System.Drawing.Point(337, 171)
        Me.incomedetailssalariedLabel.Name = "incomedetailssalariedLabel"
        Me.incomedetailssalariedLabel.Size = New System.Drawing.Size(75, 15)
        Me.incomedetailssalariedLabel.TabIndex = 20
        Me.incomedetailssalariedLabel.Text = "Salaried"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(806, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Advisor's Confidential Report ( to be compulsorily filled by Advisor / FSC )"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'medicalLabel
        '
        Me.medicalLabel.Location = New System.Drawing.Point(257, 345)
        Me.medicalLabel.Name = "medicalLabel"
        Me.medicalLabel.Size = New System.Drawing.Size(66, 18)
        Me.medicalLabel.TabIndex = 49
        Me.medicalLabel.Text = "Life Details"
        Me.medicalLabel.Visible = False
        '
        'historyLabel
        '
        Me.historyLabel.Location = New System.Drawing.Point(257, 324)
        Me.historyLabel.Name = "historyLabel"
        Me.historyLabel.Size = New System.Drawing.Size(66, 18)
        Me.historyLabel.TabIndex = 46
        Me.historyLabel.Text = "Life Details"
        Me.historyLabel.Visible = False
        '
        'mentalLabel
        '
        Me.mentalLabel.Location = New System.Drawing.Point(257, 303)
        Me.mentalLabel.Name = "mentalLabel"
        Me.mentalLabel.Size = New System.Drawing.Size(66, 18)
        Me.mentalLabel.TabIndex = 43
        Me.mentalLabel.Text = "Life Details"
        Me.mentalLabel.Visible = False
        '
        'physicalhandicapLabel
        '
        Me.physicalhandicapLabel.Location = New System.Drawing.Point(257, 282)
        Me.physicalhandicapLabel.Name = "physicalhandicapLabel"
        Me.physicalhandicapLabel.Size = New System.Drawing.Size(66, 18)
        Me.physicalhandicapLabel.TabIndex = 40
        Me.physicalhandicapLabel.Text = "Life Details"
        Me.physicalhandicapLabel.Visible = False
        '
        'incomeproofComboBox
        '
        Me.incomeproofComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.incomeproofComboBox.Items.AddRange(New Object() {"ITR", "Form 16", "Pay Slip", "Balance Sheet", "P & L", "Others"})
        Me.incomeproofComboBox.Location = New System.Drawing.Point(453, 217)
        Me.incomeproofComboBox.Name = "incomeproofComboBox"
        Me.incomeproofComboBox.Size = New System.Drawing.Size(103, 21)
        Me.incomeproofComboBox.TabIndex = 31
        '
        'incomeproofLabel
        '
        Me.incomeproofLabel.Location = New System.Drawing.Point(337, 220)
        Me.incomeproofLabel.Name = "incomeproofLabel"
        Me.incomeproofLabel.Size = New System.Drawing.Size(111, 15)
        Me.incomeproofLabel.TabIndex = 30
        Me.incomeproofLabel.Text = "Income proof verified"
        '
        'personaldetailsvehicleComboBox
        '
        Me.personaldetailsvehicleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.personaldetailsvehicleComboBox.Items.AddRange(New Object() {"4-Wheeler", "2-Wheeler", "None"})
        Me.personaldetailsvehicleComboBox.Location = New System.Drawing.Point(645, 243)
        Me.personaldetailsvehicleComboBox.Name = "personaldetailsvehicleComboBox"
        Me.personaldetailsvehicleComboBox.Size = New System.Drawing.Size(121, 21)
        Me.personaldetailsvehicleComboBox.TabIndex = 37
        '
        'personaldetailshouseComboBox
        '
        Me.personaldetailshouseComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.personaldetailshouseComboBox.Items.AddRange(New Object() {"Owned", "Rented", "Co. Provided"})
        Me.personaldetailshouseComboBox.Location = New System.Drawing.Point(425, 243)
        Me.personaldetailshouseComboBox.Name = "personaldetailshouseComboBox"
        Me.personaldetailshouseComboBox.Size = New System.Drawing.Size(121, 21)
        Me.personaldetailshouseComboBox.TabIndex = 35
        '
        'personaldetailsvehicleLabel
        '
        Me.personaldetailsvehicleLabel.Location = New System.Drawing.Point(554, 246)
        Me.personaldetailsvehicleLabel.Name = "personaldetailsvehicleLabel"
        Me.personaldetailsvehicleLabel.Size = New System.Drawing.Size(79, 15)
        Me.personaldetailsvehicleLabel.TabIndex = 36
        Me.personaldetailsvehicleLabel.Text = "b) Vehicle"
        '
        'personaldetailshouseLabel
        '
        Me.personaldetailshouseLabel.Location = New System.Drawing.Point(337, 246)
        Me.personaldetailshouseLabel.Name = "personaldetailshouseLabel"
        Me.personaldetailshouseLabel.Size = New System.Drawing.Size(80, 15)
        Me.personaldetailshouseLabel.TabIndex = 34
        Me.personaldetailshouseLabel.Text = "a) House"
        '
        'incomedetailstotalLabel
        '
        Me.incomedetailstotalLabel.Location = New System.Drawing.Point(690, 171)
        Me.incomedetailstotalLabel.Name = "incomedetailstotalLabel"
        Me.incomedetailstotalLabel.Size = New System.Drawing.Size(75, 15)
        Me.incomedetailstotalLabel.TabIndex = 28
        Me.incomedetailstotalLabel.Text = "Total"
        '
        'incomedetailsothersLabel
        '
        Me.incomedetailsothersLabel.Location = New System.Drawing.Point(590, 171)
        Me.incomedetailsothersLabel.Name = "incomedetailsothersLabel"
        Me.incomedetailsothersLabel.Size = New System.Drawing.Size(74, 15)
        Me.incomedetailsothersLabel.TabIndex = 26
        Me.incomedetailsothersLabel.Text = "Others"
        '
        'incomedetailsagricultureLabel
        '
        Me.incomedetailsagricultureLabel.Location = New System.Drawing.Point(506, 171)
        Me.incomedetailsagricultureLabel.Name = "incomedetailsagricultureLabel"
        Me.incomedetailsagricultureLabel.Size = New System.Drawing.Size(76, 15)
        Me.incomedetailsagricultureLabel.TabIndex = 24
        Me.incomedetailsagricultureLabel.Text = "Agriculture"
        '
        'incomedetailsbusinessLabel
        '
        Me.incomedetailsbusinessLabel.Location = New System.Drawing.Point(421, 171)
        Me.incomedetailsbusinessLabel.Name = "incomedetailsbusinessLabel"
        Me.incomedetailsbusinessLabel.Size = New System.Drawing.Size(75, 15)
        Me.incomedetailsbusinessLabel.TabIndex = 22
        Me.incomedetailsbusinessLabel.Text = "Business"
        '
        'livestobeinsuredreleatedtoyouYesLabel
        '
        Me.livestobeinsuredreleatedtoyouYesLabel.Location = New System.Drawing.Point(441, 149)
        Me.livestobeinsuredreleatedtoyouYesLabel.Name = "livestobeinsuredreleatedtoyouYesLabel"
        Me.livestobeinsuredreleatedtoyouYesLabel.Size = New System.Drawing.Size(94, 15)
        Me.livestobeinsuredreleatedtoyouYesLabel.TabIndex = 17
        Me.livestobeinsuredreleatedtoyouYesLabel.Text = "if Yes give details"
        Me.livestobeinsuredreleatedtoyouYesLabel.Visible = False
        '
        'livestobeinsuredreleatedtoyouRadioButtonNo
        '
        Me.livestobeinsuredreleatedtoyouRadioButtonNo.Checked = True
        Me.livestobeinsuredreleatedtoyouRadioButtonNo.Location = New System.Drawing.Point(385, 149)
        Me.livestobeinsuredreleatedtoyouRadioButtonNo.Name = "livestobeinsuredreleatedtoyouRadioButtonNo"
        Me.livestobeinsuredreleatedtoyouRadioButtonNo.Size = New System.Drawing.Size(51, 15)
        Me.livestobeinsuredreleatedtoyouRadioButtonNo.TabIndex = 16
        Me.livestobeinsuredreleatedtoyouRadioButtonNo.TabStop = True
        Me.livestobeinsuredreleatedtoyouRadioButtonNo.Text = "No"
        '
        'livestobeinsuredreleatedtoyouRadioButtonYes
        '
        Me.livestobeinsuredreleatedtoyouRadioButtonYes.Location = New System.Drawing.Point(337, 149)
        Me.livestobeinsuredreleatedtoyouRadioButtonYes.Name = "livestobeinsuredreleatedtoyouRadioButtonYes"
        Me.livestobeinsuredreleatedtoyouRadioButtonYes.Size = New System.Drawing.Size(42, 15)
        Me.livestobeinsuredreleatedtoyouRadioButtonYes.TabIndex = 15
        Me.livestobeinsuredreleatedtoyouRadioButtonYes.Text = "Yes"
        '
        'howlonglivestobeinsuredinMonthesLabel
        '
        Me.howlonglivestobeinsuredinMonthesLabel.Location = New System.Drawing.Point(589, 127)
        Me.howlonglivestobeinsuredinMonthesLabel.Name = "howlonglivestobeinsuredinMonthesLabel"
        Me.howlonglivestobeinsuredinMonthesLabel.Size = New System.Drawing.Size(54, 15)
        Me.howlonglivestobeinsuredinMonthesLabel.TabIndex = 13
        Me.howlonglivestobeinsuredinMonthesLabel.Text = "Months"
        '
        'howlonglivestobeinsuredinYearsLabel
        '
        Me.howlonglivestobeinsuredinYearsLabel.Location = New System.Drawing.Point(442, 127)
        Me.howlonglivestobeinsuredinYearsLabel.Name = "howlonglivestobeinsuredinYearsLabel"
        Me.howlonglivestobeinsuredinYearsLabel.Size = New System.Drawing.Size(36, 15)
        Me.howlonglivestobeinsuredinYearsLabel.TabIndex = 11
        Me.howlonglivestobeinsuredinYearsLabel.Text = "Years"
        '
        'howlonglivestobeinsuredinMonthesComboBox
        '
        Me.howlonglivestobeinsuredinMonthesComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.howlonglivestobeinsuredinMonthesComboBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11"})
        Me.howlonglivestobeinsuredinMonthesComboBox.Location = New System.Drawing.Point(486, 124)
        Me.howlonglivestobeinsuredinMonthesComboBox.Name = "howlonglivestobeinsuredinMonthesComboBox"
        Me.howlonglivestobeinsuredinMonthesComboBox.Size = New System.Drawing.Size(100, 21)
        Me.howlonglivestobeinsuredinMonthesComboBox.TabIndex = 12
        '
        'howlonglivestobeinsuredinYearsComboBox
        '
        Me.howlonglivestobeinsuredinYearsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.howlonglivestobeinsuredinYearsComboBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90"})
        Me.howlonglivestobeinsuredinYearsComboBox.Location = New System.Drawing.Point(337, 124)
        Me.howlonglivestobeinsuredinYearsComboBox.Name = "howlonglivestobeinsuredinYearsComboBox"
        Me.howlonglivestobeinsuredinYearsComboBox.Size = New System.Drawing.Size(102, 21)
        Me.howlonglivestobeinsuredinYearsComboBox.TabIndex = 10
        '
        'natureofproposalComboBox
        '
        Me.natureofproposalComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.natureofproposalComboBox.Items.AddRange(New Object() {"Medical", "Non Medical"})
        Me.natureofproposalComboBox.Location = New System.Drawing.Point(337, 26)
        Me.natureofproposalComboBox.Name = "natureofproposalComboBox"
        Me.natureofproposalComboBox.Size = New System.Drawing.Size(121, 21)
        Me.natureofproposalComboBox.TabIndex = 2
        '
        'medicalCheckBox
        '
        Me.medicalCheckBox.Location = New System.Drawing.Point(35, 345)
        Me.medicalCheckBox.Name = "medicalCheckBox"
        Me.medicalCheckBox.Size = New System.Drawing.Size(210, 18)
        Me.medicalCheckBox.TabIndex = 48
        Me.medicalCheckBox.Text = "(d) Medical Investigations done"
        '
        'historyCheckBox
        '
        Me.historyCheckBox.Location = New System.Drawing.Point(35, 324)
        Me.historyCheckBox.Name = "historyCheckBox"
        Me.historyCheckBox.Size = New System.Drawing.Size(210, 18)
        Me.historyCheckBox.TabIndex = 45
        Me.historyCheckBox.Text = "(c) History of any Illness/Surgery"
        '
        'mentalCheckBox
        '
        Me.mentalCheckBox.Location = New System.Drawing.Point(35, 303)
        Me.mentalCheckBox.Name = "mentalCheckBox"
        Me.mentalCheckBox.Size = New System.Drawing.Size(210, 18)
        Me.mentalCheckBox.TabIndex = 42
        Me.mentalCheckBox.Text = "(b) Mental Retardation"
        '
        'physicalhandicapCheckBox
        '
        Me.physicalhandicapCheckBox.Location = New System.Drawing.Point(35, 282)
        Me.physicalhandicapCheckBox.Name = "physicalhandicapCheckBox"
        Me.physicalhandicapCheckBox.Size = New System.Drawing.Size(210, 18)
        Me.physicalhandicapCheckBox.TabIndex = 39
        Me.physicalhandicapCheckBox.Text = "(a) Physical Handicap/Deformity"
        '
        'submitButton
        '
        Me.submitButton.BackColor = System.Drawing.Color.Gray
        Me.submitButton.Location = New System.Drawing.Point(293, 534)
        Me.submitButton.Name = "submitButton"
        Me.submitButton.Size = New System.Drawing.Size(129, 23)
        Me.submitButton.TabIndex = 58
        Me.submitButton.Text = "Submit"
        '
        'cancelBtn
        '
        Me.cancelBtn.BackColor = System.Drawing.Color.Gray
        Me.cancelBtn.Location = New System.Drawing.Point(425, 534)
        Me.cancelBtn.Name = "cancelBtn"
        Me.cancelBtn.Size = New System.Drawing.Size(129, 23)
        Me.cancelBtn.TabIndex = 59
        Me.cancelBtn.Text = "Cancel"
        '
        'generalhealthdetailsLabel
        '
        Me.generalhealthdetailsLabel.Location = New System.Drawing.Point(5, 264)
        Me.generalhealthdetailsLabel.Name = "generalhealthdetailsLabel"
        Me.generalhealthdetailsLabel.Size = New System.Drawing.Size(324, 15)
        Me.generalhealthdetailsLabel.TabIndex = 38
        Me.generalhealthdetailsLabel.Text = "9. General health details of life to be insured as informed to you:"
        '
        'personaldetailsLabel
        '
        Me.personaldetailsLabel.Location = New System.Drawing.Point(5, 246)
        Me.personaldetailsLabel.Name = "personaldetailsLabel"
        Me.personaldetailsLabel.Size = New System.Drawing.Size(324, 15)
        Me.personaldetailsLabel.TabIndex = 33
        Me.personaldetailsLabel.Text = "8. Personal Asset Details:"
        '
        'incomedetailsLabel
        '
        Me.incomedetailsLabel.Location = New System.Drawing.Point(5, 171)
        Me.incomedetailsLabel.Name = "incomedetailsLabel"
        Me.incomedetailsLabel.Size = New System.Drawing.Size(324, 15)
        Me.incomedetailsLabel.TabIndex = 19
        Me.incomedetailsLabel.Text = "7. Income Details of the Proposer (Rs. Per annum)"
        '
        'livestobeinsuredreleatedtoyouLabel
        '
        Me.livestobeinsuredreleatedtoyouLabel.Location = New System.Drawing.Point(5, 149)
        Me.livestobeinsuredreleatedtoyouLabel.Name = "livestobeinsuredreleatedtoyouLabel"
        Me.livestobeinsuredreleatedtoyouLabel.Size = New System.Drawing.Size(324, 15)
        Me.livestobeinsuredreleatedtoyouLabel.TabIndex = 14
        Me.livestobeinsuredreleatedtoyouLabel.Text = "6. Is the Lives to be Insured/Proposer related to you?"
        '
        'howlonglivestobeinsuredLabel
        '
        Me.howlonglivestobeinsuredLabel.Location = New System.Drawing.Point(5, 127)
        Me.howlonglivestobeinsuredLabel.Name = "howlonglivestobeinsuredLabel"
        Me.howlonglivestobeinsuredLabel.Size = New System.Drawing.Size(324, 15)
        Me.howlonglivestobeinsuredLabel.TabIndex = 9
        Me.howlonglivestobeinsuredLabel.Text = "5. How long have you known the Lives to be Insured/Proposer?"
        '
        'detail1Label
        '
        Me.detail1Label.Location = New System.Drawing.Point(5, 387)
        Me.detail1Label.Name = "detail1Label"
        Me.detail1Label.Size = New System.Drawing.Size(528, 15)
        Me.detail1Label.TabIndex = 52
        Me.detail1Label.Text = "If answer to any of the above questions is yes, Please provide details."
        '
        'detail4Label
        '
        Me.detail4Label.Location = New System.Drawing.Point(5, 477)
        Me.detail4Label.Name = "detail4Label"
        Me.detail4Label.Size = New System.Drawing.Size(760, 54)
        Me.detail4Label.TabIndex = 57
        Me.detail4Label.Text = "I hereby declare that the foregoing statements are true to the best of my knowled" & _
            "ge and belief. I state that the proposal has been filled up by the proposer / pe" & _
            "rson authorized by the proposer after fully understanding the nature of the quest" & _
            "ions in the proposal form and importance of disclosing all the material informat" & _
            "ion has been explained by me to the proposer I recommend this proposal for insura" & _
            "nce. I confirm having verified the identity and the address of the customers and" & _
            " the proofs submitted for the same."
        '
        'detail3Label
        '
        Me.detail3Label.Location = New System.Drawing.Point(5, 456)
        Me.detail3Label.Name = "detail3Label"
        Me.detail3Label.Size = New System.Drawing.Size(321, 15)
        Me.detail3Label.TabIndex = 55
        Me.detail3Label.Text = "11. Other Remarks"
        '
        'detail2Label
        '
        Me.detail2Label.Location = New System.Drawing.Point(5, 405)
        Me.detail2Label.Name = "detail2Label"
        Me.detail2Label.Size = New System.Drawing.Size(757, 27)
        Me.detail2Label.TabIndex = 53
        Me.detail2Label.Text = "10. Any other risk associated with Occupation, Sports Pursuits, Financial/Social " & _
            "Position or Personal Habits of Life to be Insured/Annuitant that could affect th" & _
            "e risk in the Insurance proposal, Please Provide details."
        '
        'livestobeinsuredLabel
        '
        Me.livestobeinsuredLabel.Location = New System.Drawing.Point(5, 103)
        Me.livestobeinsuredLabel.Name = "livestobeinsuredLabel"
        Me.livestobeinsuredLabel.Size = New System.Drawing.Size(324, 17)
        Me.livestobeinsuredLabel.TabIndex = 7
        Me.livestobeinsuredLabel.Text = "4.  How do you know the lives to be insured / proposer ?"
        '
        'natureofworkLabel
        '
        Me.natureofworkLabel.Location = New System.Drawing.Point(5, 79)
        Me.natureofworkLabel.Name = "natureofworkLabel"
        Me.natureofworkLabel.Size = New System.Drawing.Size(324, 16)
        Me.natureofworkLabel.TabIndex = 5
        Me.natureofworkLabel.Text = "3.  Nature of Work"
        '
        'purposeofinsuranceLabel
        '
        Me.purposeofinsuranceLabel.Location = New System.Drawing.Point(5, 54)
        Me.purposeofinsuranceLabel.Name = "purposeofinsuranceLabel"
        Me.purposeofinsuranceLabel.Size = New System.Drawing.Size(324, 15)
        Me.purposeofinsuranceLabel.TabIndex = 3
        Me.purposeofinsuranceLabel.Text = "2.  Purpose of Insurance"
        '
        'natureofproposalLabel
        '
        Me.natureofproposalLabel.Location = New System.Drawing.Point(5, 28)
        Me.natureofproposalLabel.Name = "natureofproposalLabel"
        Me.natureofproposalLabel.Size = New System.Drawing.Size(324, 17)
        Me.natureofproposalLabel.TabIndex = 1
        Me.natureofproposalLabel.Text = "1.  Nature of Proposal"
        '
        'ACR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(774, 561)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ACR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents otherremarksTextBox As System.Windows.Forms.TextBox
    Friend WithEvents incomedetailsSalariedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents anyotherriskTextBox As System.Windows.Forms.TextBox
    Friend WithEvents incomeproofothersTextBox As System.Windows.Forms.TextBox
    Friend WithEvents medicalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents historyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents mentalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents physicalhandicapTextBox As System.Windows.Forms.TextBox
    Friend WithEvents incomedetailstotalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents incomedetailsothersTextBox As System.Windows.Forms.TextBox
    Friend WithEvents incomedetailsagricultureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents incomedetailsbusinessTextBox As System.Windows.Forms.TextBox
    Friend WithEvents livestobeinsuredreleatedtoyouYesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents livestobeinsuredTextBox As System.Windows.Forms.TextBox
    Friend WithEvents natureofworkTextBox As System.Windows.Forms.TextBox
    Friend WithEvents purposeofinsuranceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents incomedetailssalariedLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents medicalLabel As System.Windows.Forms.Label
    Friend WithEvents historyLabel As System.Windows.Forms.Label
    Friend WithEvents mentalLabel As System.Windows.Forms.Label
    Friend WithEvents physicalhandicapLabel As System.Windows.Forms.Label
    Friend WithEvents incomeproofComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents incomeproofLabel As System.Windows.Forms.Label
    Friend WithEvents personaldetailsvehicleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents personaldetailshouseComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents personaldetailsvehicleLabel As System.Windows.Forms.Label
    Friend WithEvents personaldetailshouseLabel As System.Windows.Forms.Label
    Friend WithEvents incomedetailstotalLabel As System.Windows.Forms.Label
    Friend WithEvents incomedetailsothersLabel As System.Windows.Forms.Label
    Friend WithEvents incomedetailsagricultureLabel As System.Windows.Forms.Label
    Friend WithEvents incomedetailsbusinessLabel As System.Windows.Forms.Label
    Friend WithEvents livestobeinsuredreleatedtoyouYesLabel As System.Windows.Forms.Label
    Friend WithEvents livestobeinsuredreleatedtoyouRadioButtonNo As System.Windows.Forms.RadioButton
    Friend WithEvents livestobeinsuredreleatedtoyouRadioButtonYes As System.Windows.Forms.RadioButton
    Friend WithEvents howlonglivestobeinsuredinMonthesLabel As System.Windows.Forms.Label
    Friend WithEvents howlonglivestobeinsuredinYearsLabel As System.Windows.Forms.Label
    Friend WithEvents howlonglivestobeinsuredinMonthesComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents howlonglivestobeinsuredinYearsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents natureofproposalComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents medicalCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents historyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents mentalCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents physicalhandicapCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents submitButton As System.Windows.Forms.Button
    Friend WithEvents cancelBtn As System.Windows.Forms.Button
    Friend WithEvents generalhealthdetailsLabel As System.Windows.Forms.Label
    Friend WithEvents personaldetailsLabel As System.Windows.Forms.Label
    Friend WithEvents incomedetailsLabel As System.Windows.Forms.Label
    Friend WithEvents livestobeinsuredreleatedtoyouLabel As System.Windows.Forms.Label
    Friend WithEvents howlonglivestobeinsuredLabel As System.Windows.Forms.Label
    Friend WithEvents detail1Label As System.Windows.Forms.Label
    Friend WithEvents detail4Label As System.Windows.Forms.Label
    Friend WithEvents detail3Label As System.Windows.Forms.Label
    Friend WithEvents detail2Label As System.Windows.Forms.Label
    Friend WithEvents livestobeinsuredLabel As System.Windows.Forms.Label
    Friend WithEvents natureofworkLabel As System.Windows.Forms.Label
    Friend WithEvents purposeofinsuranceLabel As System.Windows.Forms.Label
    Friend WithEvents natureofproposalLabel As System.Windows.Forms.Label
    Friend WithEvents NotApplicableCheckBox As System.Windows.Forms.CheckBox
End Class
