' Declares the private state and the controls of a form with two group boxes of numbered entry
' rows. It is one part of a partial class. The PLG group has rows 4 to 13, each a year combo with
' four text boxes. The ICB group has rows 6 to 30, each a year combo with a percentage combo. Each
' group has its own Add, Save, Cancel and Clear buttons. The fields at the top are shared by every
' part of the class, and the constructor has to build the controls before any handler uses them.
Imports LAProducts
Partial Class frmWirhDrawal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Collection is created when the form is constructed, so any part of the class can add to
    ''' it or read it without a Nothing check. A VB Collection is indexed from 1 and accepts
    ''' optional string keys, and adding a duplicate key raises an error.
    ''' </summary>
    Dim mvarcolnWD As New Collection
    ''' <summary>
    ''' A class-level Dim is Private, so these four fields are visible in every file of the partial
    ''' class but not outside the form. This string starts as Nothing until it is assigned.
    ''' </summary>
    Dim strWhatToShow As String
    ''' <summary>
    ''' Starts at 0 until the class assigns it.
    ''' </summary>
    Dim intTerm As Integer
    ''' <summary>
    ''' Both flags start False. They are plain instance fields, so they keep their values for the
    ''' life of this form object unless the class resets them.
    ''' </summary>
    Dim blnDataSuccessfullySaved As Boolean
    Dim blnCloseMe As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Container for the PLG rows. The controls of one row share a numeric suffix; for example, row
    ''' 7 is cmbPLGWithDrawalYear7 with txtPLGGrowth7, txtPLGBalance7, txtPLGProtecter7 and
    ''' txtPLGPreserver7.
    ''' </summary>
    Friend WithEvents GPPLGWithDrawal As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The five labels that follow match, by name, the five kinds of control in each PLG row.
    ''' </summary>
    Friend WithEvents lblPLGWithDrawalYear As System.Windows.Forms.Label
    Friend WithEvents lblPLGGrowth As System.Windows.Forms.Label
    Friend WithEvents lblPLGBalance As System.Windows.Forms.Label
    Friend WithEvents lblPLGProtecter As System.Windows.Forms.Label
    Friend WithEvents lblPLGPreserver As System.Windows.Forms.Label
    Friend WithEvents btnPLGAdd As System.Windows.Forms.Button
    ''' <summary>
    ''' Container for the ICB rows. Each year combo pairs with the percentage combo of the same
    ''' suffix, from 6 to 30, which gives 25 pairs. The declaration order below is not numeric, so
    ''' code that walks the rows should go by the number in the name, not by this list.
    ''' </summary>
    Friend WithEvents GPICBWithDrawal As System.Windows.Forms.GroupBox
    Friend WithEvents btnICBAdd As System.Windows.Forms.Button
    Friend WithEvents cmbICBWithDrawalYear6 As System.Windows.Forms.ComboBox
    Friend WithEvents lblICBPercentage As System.Windows.Forms.Label
    Friend WithEvents lblICBWithDrawalYear As System.Windows.Forms.Label
    Friend WithEvents cmbICBWithDrawalYear7 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear8 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear9 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear10 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear11 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear16 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear15 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear14 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear13 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear12 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbICBWithDrawalYear18 As System.Windows.Forms.ComboBox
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
    ''' The percentage combos cover suffixes 6 to 30 like the year combos. Suffix 30 is declared
    ''' last, after 19.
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
    ''' Save and Cancel exist once per group, so each group can be saved or dropped without touching
    ''' the other.
    ''' </summary>
    Friend WithEvents btnICBSave As System.Windows.Forms.Button
    Friend WithEvents btnICBCancel As System.Windows.Forms.Button
    Friend WithEvents btnPLGCancel As System.Windows.Forms.Button
    Friend WithEvents btnPLGSave As System.Windows.Forms.Button
    ''' <summary>
    ''' Clear for the ICB group. The matching PLG Clear button is declared at the end of the field
    ''' list.
    ''' </summary>
    Friend WithEvents btnICBClear As System.Windows.Forms.Button
    ''' <summary>
    ''' PLG row 4 begins here. Every row through 13 repeats the same order: Preserver, Protecter,
    ''' Balance and Growth text boxes, then the year combo.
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
    Friend WithEvents txtPLGBalance6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth6 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear6 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth7 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear7 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth8 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear8 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth9 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth10 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear10 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth11 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear11 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth12 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear12 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPLGPreserver13 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGProtecter13 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGBalance13 As System.Windows.Forms.TextBox
    Friend WithEvents txtPLGGrowth13 As System.Windows.Forms.TextBox
    Friend WithEvents cmbPLGWithDrawalYear13 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Clear for the PLG group, the counterpart of btnICBClear.
    ''' </summary>
    Friend WithEvents btnPLGClear As System.Windows.Forms.Button

    ''' <summary>
    ''' InitializeComponent has to run first. Every WithEvents field above is Nothing until it is
    ''' assigned, and assigning a WithEvents field is what attaches its Handles clauses. A handler
    ''' that fires before then would act on Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, not for finalization. Managed
        ' components are released only on that path, because during finalization they may already
        ' have been collected.
        If disposing Then
            ' components stays Nothing when the form holds no designer components that need
            ' disposal, so the check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so the form's own window handle and
        ' its child controls are released either way.
        MyBase.Dispose(disposing)
    End Sub

End Class
