' Shows a product summary for one application form in a viewer window, then lets the user print it
' or export it to PDF for mailing. A caller first runs one of the Load methods to load an .rpt
' file from the PQS folder under the working folder into rd. It then calls GeneratePQS, which
' reads the decision and product type from the database, sets the on/off flags and ProdSeq
' parameters for each product, binds the application number and shows the form. PQSorQPE is the
' shared mode. GeneratePQS sets it to PQS, and the print handler uses it together with
' strAppDecision to decide how many pages to print. Moving the form points every rd database table
' at getDbPath(), and closing the form empties three QPE tables.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports LAProducts.dbUtility

''' <summary>
''' Viewer form whose handlers all work on the single rd loaded by the Load methods, so only one
''' file can be on show at a time per form instance.
''' </summary>
Public Class CRV

    ''' <summary>
    ''' InitializeComponent creates the viewer and buttons that GeneratePQS, CRV_Load and the click
    ''' handlers use, so it must run before any of them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs however the form is closed, including the Escape key handler below, so the three QPE
    ''' tables are emptied every time this viewer closes.
    ''' </summary>
    Private Sub CRV_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The statements are placed into the shared array and sent as one batch, so the table
        ' clearing runs in slots 0 to 2 order.
        strDeleteQPE(0) = "Delete * from QPE_LA_CUSTOMER_DETAILS"
        strDeleteQPE(1) = "Delete * from QPE_LA_PRODUCT_DETAILS"
        strDeleteQPE(2) = "Delete * from QPE_BRE_DETAILS"
        Try
            ' Uses the form-level objDB, the same connection object that GetAppDecision reads
            ' through.
            objDB.ExecuteNonSql(strDeleteQPE)
        Catch ex As Exception
            ' The exception is only passed to WriteString and not rethrown, so a failed delete
            ' never cancels the close.
            WriteString("CRV_Closing : " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Selects how GeneratePQS and btnPrint_Click behave. As a Short enum PQS is 0, QPE is 1 and
    ''' EBI is 2, so a new form starts in PQS mode until a caller changes PQSorQPE.
    ''' </summary>
    Public Enum PQSQPE As Short
        PQS
        QPE
        EBI
    End Enum

    ''' <summary>
    ''' Handed to frmMail as the product name when the PDF is exported.
    ''' </summary>
    Private strProdName As String
    ''' <summary>
    ''' Holds the delete statements built in CRV_Closing. The bound 3 gives slots 0 to 3.
    ''' </summary>
    Private strDeleteQPE(3) As String
    ''' <summary>
    ''' One DBSQL shared by CRV_Closing and GetAppDecision for the life of the form. GeneratePQS
    ''' creates its own separate instance.
    ''' </summary>
    Private objDB As New DBSQL

    'getting app decision from db...
    Private strAppDecision As String

    ''' <summary>
    ''' Public so the caller can set QPE or EBI before showing the form. GeneratePQS overwrites it
    ''' with PQS.
    ''' </summary>
    Public PQSorQPE As PQSQPE
    ''' <summary>
    ''' Points at rd's own ExportOptions once btnPDF_Click runs, so the PDF settings stay on rd
    ''' after the export.
    ''' </summary>
    Private crExportOptions As ExportOptions
    Private crDiskFileDestinationOptions As DiskFileDestinationOptions


    ''' <summary>
    ''' Unlike the other loaders this one calls Refresh right after Load. LoadPQSULIP2Report loads
    ''' the same file without refreshing.
    ''' </summary>
    Public Sub LoadPQSULIP1Report()
        'Load A Sample PQS Report
        Try
            ' The path is plain concatenation, so getWorkingFolderPath() must end with a
            ' separator: a result of C:\App\ gives C:\App\PQS\PQSULIP.rpt.
            rd.Load(getWorkingFolderPath() & "PQS\PQSULIP.rpt")
            rd.Refresh()
        Catch ex As Exception
            ' The user sees only a generic message and the detail goes to WriteString. The caller
            ' is not told, so a later GeneratePQS call works on whatever rd held before.
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Loads MWB.rpt, the file whose parameters include the four MWPQS slots used by the MWB-style
    ''' branches in GeneratePQS.
    ''' </summary>
    Public Sub LoadPQSULIP1ReportMWB()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\MWB.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Same file as LoadPQSULIP1Report but without the Refresh call.
    ''' </summary>
    Public Sub LoadPQSULIP2Report()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSULIP.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads PQSTRAD.rpt. Because btnPrint_Click matches any path ending in TRAD.rpt, this file can
    ''' trigger the EBI warning there.
    ''' </summary>
    Public Sub LoadPQSTRADReport()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSTRAD.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the following loaders differs only in the file name under the PQS folder. All handle
    ''' failure in the same way as the first.
    ''' </summary>
    Public Sub LoadPQSIAReport()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSIA.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub

    Public Sub LoadPQSICAREReport()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSICAREII.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub

    Public Sub LoadPQSHPReport()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSHP.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub

    Public Sub LoadPQSMAReport()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSMA.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the same PQSTRAD.rpt as LoadPQSTRADReport.
    ''' </summary>
    Public Sub LoadPQSTRADComboReport()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSTRAD.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads PQSCOMBO.rpt for the combined unit-linked and traditional layout.
    ''' </summary>
    Public Sub LoadPQSULIPTRADComboReport()
        'Load A Sample PQS Report
        Try
            rd.Load(getWorkingFolderPath() & "PQS\PQSCOMBO.rpt")
        Catch ex As Exception
            MessageBox.Show("Report Loading Failed")
            WriteString("LoadPQSReport : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Must run after a Load method, because it only sets parameters on the file rd already holds.
    ''' strproductname is a comma-separated list whose first entry decides the product type. Every
    ''' entry's position decides its ProdSeq value. The block before the loop resets the type's
    ''' flags to False so that the loop switches on only the products actually listed. IsIcareII and
    ''' strIcareAppNo are accepted but not read here.
    ''' </summary>
    Public Sub GeneratePQS(ByVal strApplicationFormNumber As String, ByVal strproductname As String, ByVal IsIcareII As Boolean, ByVal strIcareAppNo As String)
        Dim i As Integer
        Dim db As New DBSQL
        Dim strprod As String

        strprod = "PQS_GULIP"
        ' The mode is set before GetAppDecision because that method picks the PQS customer table
        ' only when PQSorQPE is PQS.
        PQSorQPE = PQSQPE.PQS
        GetAppDecision(strApplicationFormNumber)
        '----------------------------------------------
        Dim strProducts As String = strproductname
        ' The split does not trim entries, so "A, B" yields " B" with a leading space. That entry
        ' misses every exact name below and falls to the final Else.
        Dim strProductList() As String = strProducts.Split(","c)
        Dim strAFN As String
        Dim strSQLProdDetails As String
        Dim strProductType As String

        strAFN = strApplicationFormNumber
        ' Only the first product's TYPE is looked up. Single quotes are doubled so a name
        ' containing an apostrophe stays inside the SQL string literal.
        strSQLProdDetails = "select TYPE from Product where ProductName = '" & Replace(strProductList(0), "'", "''") & "'"
        ' Every type comparison below uses ToUpper.Trim on this value, so case and surrounding
        ' spaces in the stored TYPE do not matter.
        strProductType = db.ExecuteSQLQuery(strSQLProdDetails, DBSQL.ReturnType.Scaler)
        ' The ULIP type needs no reset here. Its ProdSeq and application number are set after the
        ' loop.
        If strProductType.ToUpper.Trim = "ULIP" Then
        ElseIf strProductType.ToUpper.Trim = "HEALTH" And strProductList(0) = "MediAssure" Then
            ' All four health flags start False so the loop can switch on just the ones present in
            ' the list.
            rd.SetParameterValue("MediAssure", False)
            rd.SetParameterValue("CrisisCover", False)
            rd.SetParameterValue("HospitalCare", False)
            rd.SetParameterValue("HospiCareII", False)
            ' The three-argument form names the .rpt entry the value goes to. Each health file's
            ' ProdSeq starts at 0 until the loop assigns its position.
            rd.SetParameterValue("ProdSeq", 0, "PQS_MA.rpt")
            rd.SetParameterValue("ProdSeq", 0, "PQS_HC.rpt")
            rd.SetParameterValue("ProdSeq", 0, "PQS_HC2.rpt")
            rd.SetParameterValue("ProdSeq", 0, "PQS_CRIC.rpt")
        ElseIf strProductType.ToUpper.Trim = "COMBO" Then
            ' The COMBO layout has one unit-linked and one traditional part, both switched off
            ' here with sequence 0.
            rd.SetParameterValue("G_ULIP", False)
            rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt")

            rd.SetParameterValue("G_TRAD", False)
            rd.SetParameterValue("ProdSeq", 0, "PQS_GTRAD.rpt")
        ElseIf strProductType.ToUpper.Trim = "MWBCOMBO" Then
            ' Four numbered slots are all cleared. The "Systematic"/"Tax Free" style entries in
            ' the loop switch on as many of them as ProdCount allows.
            rd.SetParameterValue("MWPQS1", False)
            rd.SetParameterValue("MWPQS2", False)
            rd.SetParameterValue("MWPQS3", False)
            rd.SetParameterValue("MWPQS4", False)
            rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt")
            rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt - 01")
            rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt - 02")
            rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt - 03")
        ElseIf strProductType.ToUpper.Trim = "ULIPTRADCOMBO" Then
            ' ProdCount 0 gives the two-part COMBO layout. Any other value gives the four-slot
            ' MWBCOMBO layout. The application numbers after the loop follow the same split.
            If ProdCount = 0 Then
                rd.SetParameterValue("G_ULIP", False)
                rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt")

                rd.SetParameterValue("G_TRAD", False)
                rd.SetParameterValue("ProdSeq", 0, "PQS_GTRAD.rpt")
            Else
                rd.SetParameterValue("MWPQS1", False)
                rd.SetParameterValue("MWPQS2", False)
                rd.SetParameterValue("MWPQS3", False)
                rd.SetParameterValue("MWPQS4", False)
                rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt")
                rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt - 01")
                rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt - 02")
                rd.SetParameterValue("ProdSeq", 0, "PQS_GULIP.rpt - 03")
            End If
        ElseIf strProductType.ToUpper.Trim = "HEALTHTRAD" Then
            ' This type clears both the traditional flag and the annuity flag before the loop.
            rd.SetParameterValue("G_Trad", False)
            rd.SetParameterValue("ImmediateAnnuity", False)
            rd.SetParameterValue("ProdSeq", 0, "PQS_GTRAD.rpt")

        Else
            ' Every other type only clears the traditional flag.
            rd.SetParameterValue("G_Trad", False)
        End If

        '---------------------------------------
        For i = 0 To strProductList.Length - 1
            ' Many unit-linked names only set the main ProdSeq to their 1-based position. Because
            ' the same parameter is overwritten on each match, the last such entry wins: "A,B,C"
            ' ends with ProdSeq 3. Matching is exact and case-sensitive, and the first matching
            ' ElseIf is used.
            If strProductList(i) = "Investshield Life New" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Investshield Cash Back" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeLink Super" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeStage Wealth" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeStage WealthII" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Shubh Life" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Shubh Retirement" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Shubh Retirement SP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Easy Retirement RP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Easy Retirement SP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "WealthAdvantage" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeLink Super Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeTime Plus" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeTime Super Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "PremierLife Gold" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "SmartKid New ULRP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "SmartKid New ULSP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "SmartKid Assure" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Life Stage RP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Life Time Gold" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeTime Maxima" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeTime Pension Maxima" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Premier Life Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Life Stage Pension Advantage" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Life Stage Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Life Stage Assure" Or strProductList(i) = "Assure Life" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Life Stage Assure Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "SecureSave" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Elite Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Elite Pension II" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Assure Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Assure Pension" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Assure Wealth" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Premier Wealth" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Ace" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Life Time Premier" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeLink Wealth SP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeLink Pension SP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeStage Wealth" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Pinnacle" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "PinnacleII" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "SmartKid Premier" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Pinnacle Super" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Wealth Builder II" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Smart Life" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Systematic Retirement Solution" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Systematic Retirement Solution II" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Family Income Solution Moderate" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Family Income Solution Aggressive" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Family Income Solution Conservative" Then
                ' Traditional entries switch G_Trad on and give the GTRAD file their position. For
                ' example, as the second entry this sets ProdSeq 2 on PQS_GTRAD.rpt.
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Wealth Protection Solution Moderate" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Wealth Protection Solution Aggressive" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Wealth Protection Solution Conservative" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Money Back Solution" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Elite Life II" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Elite Wealth II" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Elite Retirement Solution" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Elite Retirement Solution II" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "ForeverLife RP" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Immediate Annuity" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "LifeGuard" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "PureProtect" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Save N Protect" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Save N Protect Mass" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "SmartKid Regular Premium" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Cash Bak" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "SmartKid Maxima" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "LifeLink Wealth SP" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Cancer Care" Then
                ' Each health entry switches on its own flag and sends its position to its own
                ' .rpt entry, so several health products in one list each keep their own sequence.
                rd.SetParameterValue("CancerCare", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_CC.rpt")
            ElseIf strProductList(i) = "Hospital Care" Then
                rd.SetParameterValue("HospitalCare", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_HC.rpt")
            ElseIf strProductList(i) = "Hospital Care II" And strProductType.ToUpper.Trim = "HEALTH" And strProductList(0) = "MediAssure" Then
                ' ACR is also switched on by the health saver entries. The HEALTH branch after the
                ' loop binds the application number to ACR.rpt.
                rd.SetParameterValue("ACR", True)
                rd.SetParameterValue("HospiCareII", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_HC2.rpt")
            ElseIf strProductList(i) = "Hospital Care II" Then
                rd.SetParameterValue("ACR", True)
                rd.SetParameterValue("HospiCareII", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_MA.rpt")
            ElseIf strProductList(i) = "Crisis Cover" Then
                rd.SetParameterValue("CrisisCover", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_CRIC.rpt")
            ElseIf strProductList(i) = "Diabetes Assure" Then
                rd.SetParameterValue("DC Assure", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_DCAssure.rpt")
            ElseIf strProductList(i) = "Diabetes Care Active" Then
                rd.SetParameterValue("DC Active", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_DCActive.rpt")
            ElseIf strProductList(i) = "MediAssure" Then
                rd.SetParameterValue("MediAssure", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_MA.rpt")
            ElseIf strProductList(i) = "Health Saver" Then
                rd.SetParameterValue("ACR", True)
                rd.SetParameterValue("HealthSaver", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_HS.rpt")
            ElseIf strProductList(i) = "Health Saver Future Secure" Then
                rd.SetParameterValue("ACR", True)
                rd.SetParameterValue("HealthSaverFutureSecure", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_HSFS.rpt")
            ElseIf strProductList(i) = "Guaranteed SIP" Or strProductList(i) = "Guaranteed Savings Insurance Plan" Or strProductList(i) = "Retirement Income Solution II" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Whole Life" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Future Secure" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "iAssure Single Premium" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Income Plan" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Guaranteed Income Plan" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "HomeProtect" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "LoanProtect" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Anmol Bachat" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Assured Savings Insurance Plan" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Retirement Income Solution" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Crorepati Solution" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Retirement Benefit Solution" Then
                ' Fixed positions are used rather than i: the unit-linked part is always sequence
                ' 1 and the traditional part always 2, whatever the entry's place in the list.
                rd.SetParameterValue("ProdSeq", 1, "PQS_GULIP.rpt")
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", 2, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Guaranteed Wealth Protector" Then
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Early Cash Solution" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Retirement Income Solution IV" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Cashrich Retirement Solution" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Income Forever Solution" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "iCare II" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Health Protector" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Premium Guarantee Retirement Solution" Then
                rd.SetParameterValue("ProdSeq", 1, "PQS_GULIP.rpt")
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", 2, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Systematic Income Solution" Then
                ' ProdCount decides how many slots are filled. With ProdCount 3, slots 1 to 3 are
                ' switched on with sequences 1 to 3, and slot 4 keeps the False set before the
                ' loop. ProdCount 0 or 1 fills only slot 1.
                rd.SetParameterValue("MWPQS1", True)
                rd.SetParameterValue("ProdSeq", 1, "PQS_GULIP.rpt")
                If ProdCount >= 2 Then
                    rd.SetParameterValue("MWPQS2", True)
                    rd.SetParameterValue("ProdSeq", 2, "PQS_GULIP.rpt - 01")
                End If
                If ProdCount >= 3 Then
                    rd.SetParameterValue("MWPQS3", True)
                    rd.SetParameterValue("ProdSeq", 3, "PQS_GULIP.rpt - 02")
                End If
                If ProdCount = 4 Then
                    rd.SetParameterValue("MWPQS4", True)
                    rd.SetParameterValue("ProdSeq", 4, "PQS_GULIP.rpt - 03")
                End If

            ElseIf strProductList(i) = "Tax Free Income Solution" Then
                ' Same slot filling as the branch above, driven by the same ProdCount.
                rd.SetParameterValue("MWPQS1", True)
                rd.SetParameterValue("ProdSeq", 1, "PQS_GULIP.rpt")
                If ProdCount >= 2 Then
                    rd.SetParameterValue("MWPQS2", True)
                    rd.SetParameterValue("ProdSeq", 2, "PQS_GULIP.rpt - 01")
                End If
                If ProdCount >= 3 Then
                    rd.SetParameterValue("MWPQS3", True)
                    rd.SetParameterValue("ProdSeq", 3, "PQS_GULIP.rpt - 02")
                End If
                If ProdCount = 4 Then
                    rd.SetParameterValue("MWPQS4", True)
                    rd.SetParameterValue("ProdSeq", 4, "PQS_GULIP.rpt - 03")
                End If
            ElseIf strProductList(i) = "Lakhpati Solution" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Cash Advantage" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Savings Suraksha" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            ElseIf strProductList(i) = "Shubh Vivah Solution" Then
                ' As in the ULIPTRADCOMBO reset, ProdCount 0 picks the unit-linked/traditional
                ' pair at sequences 1 and 2. Any other count fills the first two MWB slots
                ' instead.
                If ProdCount = 0 Then
                    rd.SetParameterValue("ProdSeq", 1, "PQS_GULIP.rpt")
                    rd.SetParameterValue("G_Trad", True)
                    rd.SetParameterValue("ProdSeq", 2, "PQS_GTRAD.rpt")
                Else
                    rd.SetParameterValue("MWPQS1", True)
                    rd.SetParameterValue("ProdSeq", 1, "PQS_GULIP.rpt")
                    rd.SetParameterValue("MWPQS2", True)
                    rd.SetParameterValue("ProdSeq", 2, "PQS_GULIP.rpt - 01")
                End If
            ElseIf strProductList(i) = "Family Income Solution II - Aggressive" Or strProductList(i) = "Grand Parent Gifting Solution - Moderate" Or strProductList(i) = "Grand Parent Gifting Solution - Aggressive" Then
                ' These variants behave like plain unit-linked entries, while the Conservative
                ' variants on the next branch go to the traditional file.
                rd.SetParameterValue("ProdSeq", i + 1)
            ElseIf strProductList(i) = "Family Income Solution II - Conservative" Or strProductList(i) = "Grand Parent Gifting Solution - Conservative" Then
                rd.SetParameterValue("G_Trad", True)
                rd.SetParameterValue("ProdSeq", i + 1, "PQS_GTRAD.rpt")
            Else
                ' Any name not listed above, including an entry with a leading space from the
                ' split, only sets the main ProdSeq to its position.
                rd.SetParameterValue("ProdSeq", i + 1)

            End If

        Next i


        ' Every non-ULIP type also binds the number to the summary entry, on top of the per-type
        ' bindings below.
        If strProductType.ToUpper.Trim <> "ULIP" Then
            rd.SetParameterValue("ApplicationNumber", strAFN, "SummaryPQS.rpt")
        End If


        If strProductType.ToUpper.Trim = "ULIP" Then
            ' After the loop, i equals the number of products, which is the last product's
            ' position. With two products this sets the main report's ProdSeq to 2.
            rd.SetParameterValue("ProdSeq", i)
            ' Without a file name argument, both values go to the main parameters. This is the
            ' only branch that binds the application number there.
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber)
        ElseIf strProductType.ToUpper.Trim = "HEALTH" And strProductList(0) = "MediAssure" Then
            ' The application number is bound on every health file and ACR.rpt, whether or not the
            ' loop switched that file on.
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_MA.rpt")
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_HC.rpt")
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_HC2.rpt")
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_CRIC.rpt")
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "ACR.rpt")
        ElseIf strProductType.ToUpper.Trim = "COMBO" Then
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GULIP.rpt")
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GTRAD.rpt")
        ElseIf strProductType.ToUpper.Trim = "MWBCOMBO" Then
            ' Only the first of the four MWB slots receives the application number in this branch.
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GULIP.rpt")
        ElseIf strProductType.ToUpper.Trim = "ULIPTRADCOMBO" Then
            ' Follows the same ProdCount split as the reset before the loop, so the numbers go to
            ' the files that branch prepared.
            If ProdCount = 0 Then
                rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GULIP.rpt")
                rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GTRAD.rpt")
            Else
                rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GULIP.rpt")
                rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GULIP.rpt - 01")
                rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GULIP.rpt - 02")
                rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GULIP.rpt - 03")
            End If
        ElseIf strProductType.ToUpper.Trim = "HEALTHTRAD" Then
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GTRAD.rpt")
        Else
            ' Any other type, including HEALTH lists whose first entry is a different product,
            ' binds the number only to the traditional file.
            rd.SetParameterValue("ApplicationNumber", strApplicationFormNumber, "PQS_GTRAD.rpt")
        End If

        ' The viewer displays rd with every parameter set above, and the group tree pane is
        ' hidden.
        CrystalReportViewer1.ReportSource = rd
        CrystalReportViewer1.DisplayGroupTree = False
        ' Show returns at once, so the caller continues while the form stays open. Closing it
        ' later triggers the QPE table clearing.
        Me.Show()
    End Sub

    ''' <summary>
    ''' The page range depends on the mode. EBI and QPE print every page unless the EBI warning
    ''' applies. PQS prints every page only for an ACCEPTED decision and otherwise only page 1.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' A fresh context is passed to GetLastPageNumber to get the last page of the current rd
        ' for the print range.
        Dim rpContext As New ReportPageRequestContext
        Try
            If PQSorQPE = PQSQPE.EBI Or PQSorQPE = PQSQPE.QPE Then
                ' In EBI mode, when flgClosure is False and the loaded file path ends in HS.rpt or
                ' TRAD.rpt, the warning is shown in place of printing. With flgClosure True the
                ' same file prints normally.
                If Not flgClosure And PQSorQPE = PQSQPE.EBI And (rd.FilePath.EndsWith("HS.rpt") Or rd.FilePath.EndsWith("TRAD.rpt")) Then
                    MessageBox.Show("The policy will be unsustainable at the end of 3 yrs based on current assumptions. We recommend you increase the premium by multiple of Rs 1000.", "Health Saver")
                Else
                    ' Arguments are copies, collate, start page and end page: one collated copy
                    ' from page 1 to the last page.
                    rd.PrintToPrinter(1, True, 1, rd.FormatEngine.GetLastPageNumber(rpContext))
                End If

            Else
                ' Relies on strAppDecision having been filled by GeneratePQS. The comparison trims
                ' and upper-cases, so " accepted " also counts.
                If strAppDecision.Trim.ToUpper = "ACCEPTED" Then
                    rd.PrintToPrinter(1, True, 1, rd.FormatEngine.GetLastPageNumber(rpContext))
                Else
                    ' Any decision other than ACCEPTED prints only the first page.
                    rd.PrintToPrinter(1, True, 1, 1)
                End If
            End If
            ' Repeats the warning test so the success message is skipped exactly when nothing was
            ' printed.
            If Not flgClosure And PQSorQPE = PQSQPE.EBI And (rd.FilePath.EndsWith("HS.rpt") Or rd.FilePath.EndsWith("TRAD.rpt")) Then

            Else
                MessageBox.Show("Successfully Printed", "Login Assistant")
            End If

        Catch ex As Exception
            ' The message is shown and passed to WriteString along with the exception source. The
            ' form stays open.
            MessageBox.Show("Error Occured at :" & ex.Message)
            WriteString("PQS QPE Report Call : " & ex.Message)
            WriteString("PQS QPE Report Call : " & ex.Source)
        End Try

    End Sub

    'getting app decision from db...
    Private Sub GetAppDecision(ByVal strAFN As String)
        Dim strAppDecSQL As String
        ' In PQS mode the decision is read from the PQS customer table for the given form number,
        ' with single quotes doubled as in GeneratePQS.
        If PQSorQPE = PQSQPE.PQS Then
            strAppDecSQL = "Select Decision from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '" & Replace(strAFN, "'", "''") & "'"
        Else
            strAppDecSQL = "Select Decision from QPE_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '1'"
        End If

        ' Read through the shared objDB as a single scalar value. The result becomes the value
        ' btnPrint_Click trims and compares.
        strAppDecision = objDB.ExecuteSQLQuery(strAppDecSQL, DBSQL.ReturnType.Scaler)
    End Sub

    'PDF Export of the PQS
    Private Sub btnPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPDF.Click
        ' A new disk destination is built on each click and points at one fixed file, so every
        ' export overwrites the previous exported.pdf.
        crDiskFileDestinationOptions = New DiskFileDestinationOptions

        crDiskFileDestinationOptions.DiskFileName = getWorkingFolderPath() & "exported.pdf"
        ' The settings are written onto rd's own export options, so Export on the next line uses
        ' them.
        crExportOptions = rd.ExportOptions
        With crExportOptions
            .DestinationOptions = crDiskFileDestinationOptions
            .ExportDestinationType = ExportDestinationType.DiskFile
            .ExportFormatType = ExportFormatType.PortableDocFormat
        End With
        ' Export must finish before frmMail opens, because the form is given the path of the file
        ' just written.
        rd.Export()


        ' Now it is Mail Form
        Dim secondform As New frmMail(getWorkingFolderPath() & "exported.pdf", strProdName)
        'showing the code for the Mail form 
        If secondform.ShowDialog = Windows.Forms.DialogResult.Yes Then
            ' The dialog result does not change anything: either way the mail form is closed, then
            ' disposed below.
            secondform.Close()
        Else
            secondform.Close()

        End If
        secondform.Dispose()

    End Sub

    ''' <summary>
    ''' Every branch hides the PDF button, so it starts hidden in every mode.
    ''' </summary>
    Private Sub CRV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PQSorQPE = PQSQPE.EBI Then
            btnPDF.Visible = False
        Else
            btnPDF.Visible = False
        End If

    End Sub

    Private Sub frmProduct_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
         Handles Me.KeyDown
        ' Escape closes the form through the normal close path, so CRV_Closing still clears the
        ' QPE tables.
        If e.KeyValue = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btnSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSign.Click

    End Sub


    ''' <summary>
    ''' Runs on every move of the form and sets the location of each table in rd's database to
    ''' getDbPath(). With no tables the loop body never runs.
    ''' </summary>
    Private Sub CRV_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Dim i As Int16 = 0
        For i = 0 To rd.Database.Tables.Count - 1
            rd.Database.Tables(i).Location = getDbPath()
        Next
    End Sub
End Class
