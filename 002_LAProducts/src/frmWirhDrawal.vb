' Declares the Windows Forms controls for one part of a withdrawal entry form: combo boxes for
' withdrawal years and percentages under the ICB prefix, Save, Cancel and Clear buttons, and
' numbered rows of text boxes and year combo boxes under the PLG prefix. Friend makes each control
' reachable from anywhere in the same assembly. WithEvents lets handlers in the class subscribe to
' a control's events through Handles clauses.
Partial Public Class frmWirhDrawal
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These fields have no initializers, so each stays Nothing until something assigns a control
    ''' to it. Their declaration order has no effect and is not numeric, so they can be regrouped
    ''' freely. Assigning a new control to a WithEvents field moves its Handles-clause bindings from
    ''' the old control to the new one.
    ''' </summary>
    Friend WithEvents cmbICBWithDrawalYear17 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear30 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear29 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear28 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear27 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear26 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear25 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear24 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear23 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear22 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear21 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear20 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear19 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The percentage combo boxes use the same kind of numeric suffix as the withdrawal-year combo
    ''' boxes. That suffix is the only link visible between a year box and a percentage box.
    ''' </summary>
    Friend WithEvents cmbICBPercentage6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage10 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage11 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage12 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage13 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage18 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage17 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage16 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage15 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage14 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage29 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage28 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage27 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage26 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage25 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage24 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage23 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage22 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage21 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage20 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage19 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBPercentage30 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Each prefix group has its own Save and Cancel pair, and only the ICB group has a Clear
    ''' button. A handler written for one group does not cover the other group's buttons.
    ''' </summary>
    Friend WithEvents btnICBSave As System.Windows.Forms.Button
    Friend WithEvents btnICBCancel As System.Windows.Forms.Button
    Friend WithEvents btnPLGCancel As System.Windows.Forms.Button
    Friend WithEvents btnPLGSave As System.Windows.Forms.Button
    Friend WithEvents btnICBClear As System.Windows.Forms.Button
    ''' <summary>
    ''' In the PLG group, suffixes 4 and 5 each have Preserver, Protecter, Balance and Growth text
    ''' boxes plus a withdrawal-year combo box. Suffix 6 has only the Preserver and Protecter text
    ''' boxes here.
    ''' </summary>
    Friend WithEvents txtPLGPreserver4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth5 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter6 As System.Windows.Forms.TextBox
End Class
