<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIDDP
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblPolicyYearNo = New System.Windows.Forms.Label
        Me.lblAmount = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.cmbPolicyYearNo2 = New System.Windows.Forms.ComboBox
        Me.txtAmount2 = New System.Windows.Forms.TextBox
        Me.cmbRate2 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo3 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo4 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo5 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo6 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo7 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo8 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo9 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo10 = New System.Windows.Forms.ComboBox
        Me.cmbPolicyYearNo11 = New System.Windows.Forms.ComboBox
        Me.txtAmount3 = New System.Windows.Forms.TextBox
        Me.txtAmount4 = New System.Windows.Forms.TextBox
        Me.txtAmount5 = New System.Windows.Forms.TextBox
        Me.txtAmount6 = New System.Windows.Forms.TextBox
        Me.txtAmount7 = New System.Windows.Forms.TextBox
        Me.txtAmount8 = New System.Windows.Forms.TextBox
        Me.cmbRate3 = New System.Windows.Forms.ComboBox
        Me.cmbRate4 = New System.Windows.Forms.ComboBox
        Me.cmbRate5 = New System.Windows.Forms.ComboBox
        Me.cmbRate6 = New System.Windows.Forms.ComboBox
        Me.cmbRate7 = New System.Windows.Forms.ComboBox
        Me.cmbRate8 = New System.Windows.Forms.ComboBox
        Me.cmbRate9 = New System.Windows.Forms.ComboBox
        Me.cmbRate10 = New System.Windows.Forms.ComboBox
        Me.cmbRate11 = New System.Windows.Forms.ComboBox
        Me.txtAmount9 = New System.Windows.Forms.TextBox
        Me.txtAmount10 = New System.Windows.Forms.TextBox
        Me.txtAmount11 = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPolicyYearNo
        '
        Me.lblPolicyYearNo.Location = New System.Drawing.Point(6, 6)
        Me.lblPolicyYearNo.Name = "lblPolicyYearNo"
        Me.lblPolicyYearNo.Size = New System.Drawing.Size(86, 18)
        Me.lblPolicyYearNo.TabIndex = 0
        Me.lblPolicyYearNo.Text = "Policy Year No"
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(102, 6)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(122, 18)
        Me.lblAmount.TabIndex = 1
        Me.lblAmount.Text = "Amount"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(388, 28)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(50, 21)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Tag = "2"
        Me.btnAdd.Text = "Add"
        '
        'cmbPolicyYearNo2
        '
        Me.cmbPolicyYearNo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo2.Location = New System.Drawing.Point(6, 28)
        Me.cmbPolicyYearNo2.Name = "cmbPolicyYearNo2"
        Me.cmbPolicyYearNo2.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo2.TabIndex = 3
        '
        'txtAmount2
        '
        Me.txtAmount2.Location = New System.Drawing.Point(102, 28)
        Me.txtAmount2.Name = "txtAmount2"
        Me.txtAmount2.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount2.TabIndex = 4
        Me.txtAmount2.Text = "0"
        Me.txtAmount2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbRate2
        '
        Me.cmbRate2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate2.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate2.Location = New System.Drawing.Point(230, 28)
        Me.cmbRate2.Name = "cmbRate2"
        Me.cmbRate2.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate2.TabIndex = 5
        '
        'cmbPolicyYearNo3
        '
        Me.cmbPolicyYearNo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo3.Location = New System.Drawing.Point(6, 52)
        Me.cmbPolicyYearNo3.Name = "cmbPolicyYearNo3"
        Me.cmbPolicyYearNo3.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo3.TabIndex = 6
        Me.cmbPolicyYearNo3.Visible = False
        '
        'cmbPolicyYearNo4
        '
        Me.cmbPolicyYearNo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo4.Location = New System.Drawing.Point(6, 76)
        Me.cmbPolicyYearNo4.Name = "cmbPolicyYearNo4"
        Me.cmbPolicyYearNo4.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo4.TabIndex = 7
        Me.cmbPolicyYearNo4.Visible = False
        '
        'cmbPolicyYearNo5
        '
        Me.cmbPolicyYearNo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo5.Location = New System.Drawing.Point(6, 100)
        Me.cmbPolicyYearNo5.Name = "cmbPolicyYearNo5"
        Me.cmbPolicyYearNo5.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo5.TabIndex = 8
        Me.cmbPolicyYearNo5.Visible = False
        '
        'cmbPolicyYearNo6
        '
        Me.cmbPolicyYearNo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo6.Location = New System.Drawing.Point(6, 124)
        Me.cmbPolicyYearNo6.Name = "cmbPolicyYearNo6"
        Me.cmbPolicyYearNo6.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo6.TabIndex = 9
        Me.cmbPolicyYearNo6.Visible = False
        '
        'cmbPolicyYearNo7
        '
        Me.cmbPolicyYearNo7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo7.Location = New System.Drawing.Point(6, 148)
        Me.cmbPolicyYearNo7.Name = "cmbPolicyYearNo7"
        Me.cmbPolicyYearNo7.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo7.TabIndex = 10
        Me.cmbPolicyYearNo7.Visible = False
        '
        'cmbPolicyYearNo8
        '
        Me.cmbPolicyYearNo8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo8.Location = New System.Drawing.Point(6, 172)
        Me.cmbPolicyYearNo8.Name = "cmbPolicyYearNo8"
        Me.cmbPolicyYearNo8.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo8.TabIndex = 11
        Me.cmbPolicyYearNo8.Visible = False
        '
        'cmbPolicyYearNo9
        '
        Me.cmbPolicyYearNo9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo9.Location = New System.Drawing.Point(6, 196)
        Me.cmbPolicyYearNo9.Name = "cmbPolicyYearNo9"
        Me.cmbPolicyYearNo9.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo9.TabIndex = 12
        Me.cmbPolicyYearNo9.Visible = False
        '
        'cmbPolicyYearNo10
        '
        Me.cmbPolicyYearNo10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo10.Location = New System.Drawing.Point(6, 220)
        Me.cmbPolicyYearNo10.Name = "cmbPolicyYearNo10"
        Me.cmbPolicyYearNo10.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo10.TabIndex = 13
        Me.cmbPolicyYearNo10.Visible = False
        '
        'cmbPolicyYearNo11
        '
        Me.cmbPolicyYearNo11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolicyYearNo11.Location = New System.Drawing.Point(6, 244)
        Me.cmbPolicyYearNo11.Name = "cmbPolicyYearNo11"
        Me.cmbPolicyYearNo11.Size = New System.Drawing.Size(88, 21)
        Me.cmbPolicyYearNo11.TabIndex = 14
        Me.cmbPolicyYearNo11.Visible = False
        '
        'txtAmount3
        '
        Me.txtAmount3.Location = New System.Drawing.Point(102, 52)
        Me.txtAmount3.Name = "txtAmount3"
        Me.txtAmount3.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount3.TabIndex = 15
        Me.txtAmount3.Text = "0"
        Me.txtAmount3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount3.Visible = False
        '
        'txtAmount4
        '
        Me.txtAmount4.Location = New System.Drawing.Point(102, 76)
        Me.txtAmount4.Name = "txtAmount4"
        Me.txtAmount4.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount4.TabIndex = 16
        Me.txtAmount4.Text = "0"
        Me.txtAmount4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount4.Visible = False
        '
        'txtAmount5
        '
        Me.txtAmount5.Location = New System.Drawing.Point(102, 100)
        Me.txtAmount5.Name = "txtAmount5"
        Me.txtAmount5.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount5.TabIndex = 17
        Me.txtAmount5.Text = "0"
        Me.txtAmount5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount5.Visible = False
        '
        'txtAmount6
        '
        Me.txtAmount6.Location = New System.Drawing.Point(102, 124)
        Me.txtAmount6.Name = "txtAmount6"
        Me.txtAmount6.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount6.TabIndex = 18
        Me.txtAmount6.Text = "0"
        Me.txtAmount6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount6.Visible = False
        '
        'txtAmount7
        '
        Me.txtAmount7.Location = New System.Drawing.Point(102, 148)
        Me.txtAmount7.Name = "txtAmount7"
        Me.txtAmount7.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount7.TabIndex = 19
        Me.txtAmount7.Text = "0"
        Me.txtAmount7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount7.Visible = False
        '
        'txtAmount8
        '
        Me.txtAmount8.Location = New System.Drawing.Point(102, 172)
        Me.txtAmount8.Name = "txtAmount8"
        Me.txtAmount8.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount8.TabIndex = 20
        Me.txtAmount8.Text = "0"
        Me.txtAmount8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount8.Visible = False
        '
        'cmbRate3
        '
        Me.cmbRate3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate3.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate3.Location = New System.Drawing.Point(230, 52)
        Me.cmbRate3.Name = "cmbRate3"
        Me.cmbRate3.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate3.TabIndex = 21
        Me.cmbRate3.Visible = False
        '
        'cmbRate4
        '
        Me.cmbRate4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate4.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate4.Location = New System.Drawing.Point(230, 76)
        Me.cmbRate4.Name = "cmbRate4"
        Me.cmbRate4.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate4.TabIndex = 22
        Me.cmbRate4.Visible = False
        '
        'cmbRate5
        '
        Me.cmbRate5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate5.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate5.Location = New System.Drawing.Point(230, 100)
        Me.cmbRate5.Name = "cmbRate5"
        Me.cmbRate5.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate5.TabIndex = 23
        Me.cmbRate5.Visible = False
        '
        'cmbRate6
        '
        Me.cmbRate6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate6.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate6.Location = New System.Drawing.Point(230, 124)
        Me.cmbRate6.Name = "cmbRate6"
        Me.cmbRate6.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate6.TabIndex = 24
        Me.cmbRate6.Visible = False
        '
        'cmbRate7
        '
        Me.cmbRate7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate7.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate7.Location = New System.Drawing.Point(230, 148)
        Me.cmbRate7.Name = "cmbRate7"
        Me.cmbRate7.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate7.TabIndex = 25
        Me.cmbRate7.Visible = False
        '
        'cmbRate8
        '
        Me.cmbRate8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate8.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate8.Location = New System.Drawing.Point(230, 172)
        Me.cmbRate8.Name = "cmbRate8"
        Me.cmbRate8.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate8.TabIndex = 26
        Me.cmbRate8.Visible = False
        '
        'cmbRate9
        '
        Me.cmbRate9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate9.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate9.Location = New System.Drawing.Point(230, 196)
        Me.cmbRate9.Name = "cmbRate9"
        Me.cmbRate9.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate9.TabIndex = 27
        Me.cmbRate9.Visible = False
        '
        'cmbRate10
        '
        Me.cmbRate10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate10.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate10.Location = New System.Drawing.Point(230, 220)
        Me.cmbRate10.Name = "cmbRate10"
        Me.cmbRate10.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate10.TabIndex = 28
        Me.cmbRate10.Visible = False
        '
        'cmbRate11
        '
        Me.cmbRate11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRate11.Items.AddRange(New Object() {"Maintain original SA", "Reduce SA proportionately"})
        Me.cmbRate11.Location = New System.Drawing.Point(230, 244)
        Me.cmbRate11.Name = "cmbRate11"
        Me.cmbRate11.Size = New System.Drawing.Size(154, 21)
        Me.cmbRate11.TabIndex = 29
        Me.cmbRate11.Visible = False
        '
        'txtAmount9
        '
        Me.txtAmount9.Location = New System.Drawing.Point(102, 196)
        Me.txtAmount9.Name = "txtAmount9"
        Me.txtAmount9.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount9.TabIndex = 30
        Me.txtAmount9.Text = "0"
        Me.txtAmount9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount9.Visible = False
        '
        'txtAmount10
        '
        Me.txtAmount10.Location = New System.Drawing.Point(102, 220)
        Me.txtAmount10.Name = "txtAmount10"
        Me.txtAmount10.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount10.TabIndex = 31
        Me.txtAmount10.Text = "0"
        Me.txtAmount10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount10.Visible = False
        '
        'txtAmount11
        '
        Me.txtAmount11.Location = New System.Drawing.Point(102, 244)
        Me.txtAmount11.Name = "txtAmount11"
        Me.txtAmount11.Size = New System.Drawing.Size(122, 20)
        Me.txtAmount11.TabIndex = 32
        Me.txtAmount11.Text = "0"
        Me.txtAmount11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmount11.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(178, 280)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(108, 28)
        Me.btnSave.TabIndex = 33
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(292, 280)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(108, 28)
        Me.btnCancel.TabIndex = 34
        Me.btnCancel.Text = "Cancel"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(50, 280)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(124, 28)
        Me.btnClear.TabIndex = 35
        Me.btnClear.Text = "Clear"
        '
        'frmIDDP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(448, 318)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtAmount11)
        Me.Controls.Add(Me.txtAmount10)
        Me.Controls.Add(Me.txtAmount9)
        Me.Controls.Add(Me.cmbRate11)
        Me.Controls.Add(Me.cmbRate10)
        Me.Controls.Add(Me.cmbRate9)
        Me.Controls.Add(Me.cmbRate8)
        Me.Controls.Add(Me.cmbRate7)
        Me.Controls.Add(Me.cmbRate6)
        Me.Controls.Add(Me.cmbRate5)
        Me.Controls.Add(Me.cmbRate4)
        Me.Controls.Add(Me.cmbRate3)
        Me.Controls.Add(Me.txtAmount8)
        Me.Controls.Add(Me.txtAmount7)
        Me.Controls.Add(Me.txtAmount6)
        Me.Controls.Add(Me.txtAmount5)
        Me.Controls.Add(Me.txtAmount4)
        Me.Controls.Add(Me.txtAmount3)
        Me.Controls.Add(Me.cmbPolicyYearNo11)
        Me.Controls.Add(Me.cmbPolicyYearNo10)
        Me.Controls.Add(Me.cmbPolicyYearNo9)
        Me.Controls.Add(Me.cmbPolicyYearNo8)
        Me.Controls.Add(Me.cmbPolicyYearNo7)
        Me.Controls.Add(Me.cmbPolicyYearNo6)
        Me.Controls.Add(Me.cmbPolicyYearNo5)
        Me.Controls.Add(Me.cmbPolicyYearNo4)
        Me.Controls.Add(Me.cmbPolicyYearNo3)
        Me.Controls.Add(Me.cmbRate2)
        Me.Controls.Add(Me.txtAmount2)
        Me.Controls.Add(Me.cmbPolicyYearNo2)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.lblPolicyYearNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmIDDP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Decrease Premium"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblPolicyYearNo As System.Windows.Forms.Label
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents cmbPolicyYearNo2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtAmount2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbRate2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo10 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyYearNo11 As System.Windows.Forms.ComboBox
    Friend WithEvents txtAmount3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount4 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount5 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount6 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount7 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount8 As System.Windows.Forms.TextBox
    Friend WithEvents cmbRate3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate10 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRate11 As System.Windows.Forms.ComboBox
    Friend WithEvents txtAmount9 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount10 As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount11 As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
End Class
