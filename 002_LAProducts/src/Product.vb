' Common base for the product entry controls of an insurance illustration tool. Each product is a
' UserControl deriving from this MustInherit class: it implements the MustOverride data,
' validation and illustration members and inherits the shared plumbing here. Life-assured details
' arrive through Object-typed properties whose setters call PopulateTerm and the Overridable
' hooks, and also call PopulateUpfront while the shared LoadEXE flag is on. A QPE request runs
' ValidateInputData, then GenerateQPE (Sample.xml template, WriteApplicantData, WriteProductData,
' optionally the external BRE batch and BREStatus), then InsertApplicantData and OpenReport. Many
' fields are Shared, so payment mode, combo and load flags, tax rates and report parameter names
' hold one value for every product control in the process.
Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.Data
Imports LAProducts.ProductDetials
Imports System.Globalization
''' <summary>
''' Inherits UserControl, so every product screen is a control placed on a host form. ecsOrCCEnable
''' relies on this by reaching that form through Parent.FindForm and moving its top-level controls.
''' </summary>
Public MustInherit Class Product
    Inherits System.Windows.Forms.UserControl
#Region "Declaration"
    'Service Tax
    Public Shared isSwachhBharat As Boolean = True
    Public Shared select_NewServiceTaxMethod As Boolean = True
    ''' <summary>
    ''' These rates are fixed once, when the type is first used. Each IIf reads
    ''' select_NewServiceTaxMethod, which is declared above and so is initialised first. Setting
    ''' select_NewServiceTaxMethod later does not recompute them. With the default True they are 14,
    ''' 3.5, 14 and 1.75 percent.
    ''' </summary>
    Public Shared serviceTaxRate As Double = IIf(select_NewServiceTaxMethod, 14, 12.36)
    Public Shared serviceTaxRate_Trad As Double = IIf(select_NewServiceTaxMethod, 3.5, 3)
    Public Shared serviceTaxRate_Term As Double = IIf(select_NewServiceTaxMethod, 14, 12)
    Public Shared serviceTaxRate_Trad_Year2 As Double = IIf(select_NewServiceTaxMethod, 1.75, 1.5)
    ''' <summary>
    ''' Percentage charged as cess while isSwachhBharat is True. At 0.0, GetEducationCess,
    ''' GetEducationCess_Trad and GetEducationCess_Trad_Year2 all return 0 on that path.
    ''' </summary>
    Public Shared swachhBharatTaxRate As Double = 0.0
    ''' <summary>
    ''' Caption chosen by the same switch and fixed at type initialisation like the rates, so it
    ''' stays in step with them only if the switch is never changed afterwards.
    ''' </summary>
    Public Shared labelCess As String = IIf(select_NewServiceTaxMethod, "Swacch Bharat Cess (if applicable)", "Edu Cess")
    Private appPath As String = dbUtility.getWorkingFolderPath()
    ''' <summary>
    ''' Derived controls must implement these. The base itself calls PopulateTerm from the Age,
    ''' State and City setters, ValidateInputData from QPE and QPE_Click, WriteApplicantData and
    ''' WriteProductData from GenerateQPE, and InsertApplicantData after generation.
    ''' </summary>
    Public MustOverride Sub InsertProdToCombo()
    Public MustOverride Sub PopulateTerm()
    Public MustOverride Sub WriteApplicantData(ByRef dt As DataSet)
    ''' <summary>
    ''' GenerateQPE and GenerateQPEIcareAttach always pass ProductID 0 and leave ComboSeqNo at its
    ''' default of 1, writing into the DataSet loaded from the Sample.xml template.
    ''' </summary>
    Public MustOverride Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
    Public MustOverride Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
    Public MustOverride Function ValidateInputData() As Boolean
    Public MustOverride Function Validate_LA() As Boolean
    Public MustOverride Sub EBI_Generate()
    Public MustOverride Sub LoadDataonProduct(ByVal strAppNo As String)

#End Region

#Region "Protected Members"

    ''' <summary>
    ''' Backing fields for the life-assured properties below. The property setters, not these
    ''' fields, fire the refresh hooks, so code inside the class that writes a field directly skips
    ''' PopulateTerm, PopulateUpfront and the change hooks.
    ''' </summary>
    Private strFirstName As String
    Private strLastName As String
    Private dtDOB As Date
    Private intAge As Integer
    Private strCity As String
    Private strState As String
    Private blnIsIcareII As Boolean
    Private intTotalPremiumIcare As Long
    Private intAgeACB As Integer
    Private strGender As String
    Private strAgeProof As String
    Private strMaritalStatus As String
    Private blnIsStaff As Boolean
    Private blnNoServiceTax As Boolean
    Private strNRI As String
    ''' <summary>
    ''' Shared by every product control through the Combo property. QPE sets it to False before it
    ''' validates, so one control's QPE request clears it for all of them.
    ''' </summary>
    Shared blnIsCombo As Boolean
    ''' <summary>
    ''' Raised by the DateOfBirth setter and consumed by the Age setter. AgeorPCDChange therefore
    ''' runs at most once per date-of-birth change, and only when a different age is assigned after
    ''' it.
    ''' </summary>
    Private bAge As Boolean
    ''' <summary>
    ''' Exposed read-only through ApplicationNumber. Derived controls can write it because it is
    ''' Protected.
    ''' </summary>
    Protected strApplicationNumber_ForPQSReport As String
    Public strApplicationNumber_ForLoad As String
    ''' <summary>
    ''' Shared across all product controls. The base product's payment mode drives SetPayModeIndex,
    ''' the ECS city index is kept as a number, and strHealthP and strLifeGuard hold the report
    ''' parameter names GenerateComboEBI raises for two product names.
    ''' </summary>
    Private Shared strBaseProdPaymentMode As String
    Private Shared strHealthP As String
    Private Shared strLifeGuard As String
    Private Shared strPureProtect As String
    Protected Shared blnIsFirstRiderDataFilled As Boolean
    ''' <summary>
    ''' Four slots. BREStatus fills the first three with the purge statements for the QPE staging
    ''' tables and passes the whole array to ExecuteNonSql.
    ''' </summary>
    Private strDeleteQPE(3) As String
    ''' <summary>
    ''' One DBSQL per control, used by ShowPopUp and BREStatus. Most other helpers create and drop
    ''' their own local DBSQL instead.
    ''' </summary>
    Private objDB As New DBSQL
    ''' <summary>
    ''' Behind the shared LoadEXE property. While True, the setters of Age, State, City, Gender,
    ''' AgeProof, NoServiceTax and Staff also call PopulateUpfront, on every product control at
    ''' once.
    ''' </summary>
    Private Shared blnIsLoadEXE As Boolean
    ''' <summary>
    ''' Despite the str prefix it holds a number. The BaseProdECSCityIndex setter converts with
    ''' CShort, so text that is not a whole number in Int16 range throws there.
    ''' </summary>
    Private Shared strBaseProdECSCityIndex As Int16

    ''' <summary>
    ''' Receives the filled QPE DataSet when GenerateQPE or GenerateQPEIcareAttach runs with
    ''' RemoveBRECall True. Otherwise it keeps whatever it last held.
    ''' </summary>
    Protected dsQPE As DataSet
    Protected Const strFilePath As String = "C:\Blaze\Advisor61\SampleGenerateQPEResponse.xml"
    Private ReadOnly strDatabasePath As String = dbUtility.getDbPath()
    ''' <summary>
    ''' Built once per instance from dbUtility.getDbPath for the Jet OLE DB provider. The path is
    ''' concatenated as returned, without quoting.
    ''' </summary>
    Protected ReadOnly ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabasePath & ";Persist Security Info=False"

    ''' <summary>
    ''' IncludingSTandCess(0.015) = 0.015 + 0.015 × 0.1236 = 0.016854. RGFFMC_FV takes this share as
    ''' FMC and the remaining 0.983146 as fund value, and RGFFV_Last uses the same remainder for its
    ''' floor.
    ''' </summary>
    Private RGFFacor As Double = IncludingSTandCess(0.015)
    ''' <summary>
    ''' GenerateComboEBI compares this with the guarantee-fund label to choose between the SSGF and
    ''' SSBF report flags. Any other value, including Nothing, picks SSBF.
    ''' </summary>
    Protected SecureSaveType As String

    ''' <summary>
    ''' Plain backing fields for the application properties near the end of the class. Their setters
    ''' only convert and store, with no refresh hooks.
    ''' </summary>
    Private strAppNo As String
    Private strICareIIAAppNo As String
    Private strAddressPhotoProof As String
    Private strIdentityProof As String
    Private strIncomeProof As String
    Private strPayModeFPD As String
    Private dblTotalFPD As Double
    Private strMicrCode As String
    Private strPinCode As String
    Private blnIsForm60 As Boolean
    Private blnIsPanDeclarationNRI As Boolean
    Private blnIsPan As Boolean
    Private blnIsNomPropAppointee As Boolean
    Private blnIsSignedBI As Boolean
    Private blnIsHtWtSubmitted As Boolean

#End Region

#Region "Public Members"
    ''' <summary>
    ''' Shared fields behind the instance properties ServiceTaxNotApplicable, paymentMode and
    ''' DistanceMarket. Setting one through any product control changes it for every control.
    ''' </summary>
    Private Shared bServiceTaxNotApplicable As Boolean
    Private Shared strPaymentMode As String
    Private Shared bDistanceMarket As Boolean

#End Region

#Region "Declarations For Guarantee Return Fund"
    ''' <summary>
    ''' Applied by RGFFV_Last to the year-1 RGF amount net of later charges. InsertRandom and
    ''' InsertRandomRGF write it times ten, about 13.7 at the default, into the Random table.
    ''' RGFFactor exposes it read-only.
    ''' </summary>
    Public Shared GuaranteedReturnFactor As Double = 1.37
    Public RGFFactor5 As Double = 14.6
    Public RGFFactor10 As Double = 20
    Public RGFTranch_5 As Double = 12
    Public RGFTranch_10 As Double = 11
    ''' <summary>
    ''' RGFTranch_term (per instance, default 0) and the shared RGF_TranchTerm are the two numbers
    ''' InsertRandomRGF places in its opted-in message and row code.
    ''' </summary>
    Public RGFTranch_term As Integer = 0
    Public Shared RGF_TranchTerm As Double = 0


    ''' <summary>
    ''' RGFFMC_FV, FIXED_FMC_FV and RGFFV_Last grow values by 1.06 for Six_Percent and by 1.1 for
    ''' any other value, which includes Tem_Percent.
    ''' </summary>
    Public Enum Scenario
        Six_Percent = 1
        Tem_Percent = 0
    End Enum
    ''' <summary>
    ''' Selects which share of a grown value the RGF helpers return. FMC takes the factor and FV
    ''' takes one minus it, so for the same inputs the FMC and FV results add back to the grown
    ''' value.
    ''' </summary>
    Public Enum FMCorFV
        FMC = 0
        FV = 1
    End Enum
    Public Shared Prod_count1 As Integer = 0

#End Region

#Region "To clear LA Detail of Product when user click on new LA Button"
    ''' <summary>
    ''' Resets state for a new life assured. The shared Common application number, the proof
    ''' selections (set to -1) and the evidence flags are cleared for the whole program, not only
    ''' for this control.
    ''' </summary>
    Public Sub ClearLADetails()
        Common.blnSetData = False
        Common.strApplicationNumber = ""
        Common.intAddressOrPhotoProof = -1
        Common.intIdentityProof = -1
        Common.intIncomeProof = -1
        Common.blnEBIProof = False
        ' Only MICR and pin code are cleared on the instance itself. AppNo, the proof texts,
        ' TotalFPD and the declaration flags keep their values until overwritten.
        Me.strMicrCode = ""
        Me.strPinCode = ""
        Common.blnHTWT = False
        Common.blnNominee = False

    End Sub
#End Region

#Region "PopUp functions"
    ''' <summary>
    ''' Read-only view of the shared GuaranteedReturnFactor, so every instance reports the same
    ''' value and changing the shared field changes them all.
    ''' </summary>
    Public ReadOnly Property RGFFactor() As Double
        Get
            RGFFactor = GuaranteedReturnFactor
        End Get
    End Property

    Public Delegate Sub UCPropertyChangeDelegate(ByVal item As String, ByVal strType As String, ByVal totalPrem As Integer)

    ''' <summary>
    ''' Both name setters call PersonalDetailChange on every assignment, including assignments of an
    ''' unchanged value, and neither depends on LoadEXE.
    ''' </summary>
    Public Property FirstName()
        Get
            Return strFirstName
        End Get
        Set(ByVal Value)
            strFirstName = CStr(Value)
            PersonalDetailChange()
        End Set
    End Property
    Public Property LastName()
        Get
            Return strLastName
        End Get
        Set(ByVal Value)
            strLastName = CStr(Value)
            PersonalDetailChange()
        End Set
    End Property

    ''' <summary>
    ''' Stores the text only. No hook or refresh runs, so a derived control reading it must pick up
    ''' changes itself.
    ''' </summary>
    Public Property IsNRI()
        Get
            Return strNRI
        End Get
        Set(ByVal Value)
            strNRI = CStr(Value)

        End Set
    End Property

    ''' <summary>
    ''' Plain store. No term or upfront refresh follows, unlike Age.
    ''' </summary>
    Public Property AgeACB()
        Get
            Return intAgeACB
        End Get
        Set(ByVal Value)
            intAgeACB = CInt(Value)
        End Set
    End Property

    Public Property Age()
        Get
            Return intAge
        End Get
        Set(ByVal Value)
            ' Only a real change does any work. The comparison is late-bound because the property
            ' is typed Object, so the assigned value is compared with the stored age before CInt
            ' converts it.
            If Not Age = Value Then
                intAge = CInt(Value)
                ' bAge is True only right after DateOfBirth was set, so AgeorPCDChange fires once
                ' for the age that follows. The flag is cleared before the hook runs, so an Age
                ' assignment made from inside the hook cannot fire it again.
                If bAge Then
                    bAge = False
                    AgeorPCDChange()
                End If
                ' PopulateTerm runs on every age change whether or not the date of birth moved.
                ' PopulateUpfront runs only while the shared LoadEXE flag is True.
                PopulateTerm()
                If LoadEXE = True Then
                    PopulateUpfront()
                End If
            End If
        End Set
    End Property

    Public Property State()
        Get
            Return strState
        End Get
        Set(ByVal Value)
            ' Same change-only pattern as City: assigning the current state again skips
            ' PopulateTerm and PopulateUpfront.
            If Not State = Value Then
                strState = CStr(Value)

                PopulateTerm()
                If LoadEXE = True Then
                    PopulateUpfront()
                End If
            End If

        End Set
    End Property


    Public Property TotalPremiumIcare()
        Get
            Return intTotalPremiumIcare
        End Get
        Set(ByVal Value)
            ' CLng rounds fractional input half to even, so 1234.5 is stored as 1234 and 1235.5 as
            ' 1236. Text that is not numeric throws.
            intTotalPremiumIcare = CLng(Value)
        End Set
    End Property

    Public Property IsIcareII()
        Get
            Return blnIsIcareII
        End Get
        Set(ByVal Value)
            blnIsIcareII = CBool(Value)
        End Set
    End Property


    Public Property IsStaff()
        Get
            Return blnIsStaff
        End Get
        Set(ByVal Value)
            blnIsStaff = CBool(Value)
        End Set
    End Property

    Public Property City()
        Get
            Return strCity
        End Get
        Set(ByVal Value)
            ' Change-only: the term list is rebuilt and, under LoadEXE, the upfront figures too,
            ' only when the city text differs from the stored one.
            If Not City = Value Then
                strCity = CStr(Value)
                PopulateTerm()
                If LoadEXE = True Then
                    PopulateUpfront()
                End If
            End If
        End Set
    End Property

    Public Property DateOfBirth()
        Get
            Return dtDOB
        End Get
        Set(ByVal Value)
            ' bAge is raised before DateOfBirthChange. If the hook then sets Age to a new value,
            ' the Age setter sees the flag and calls AgeorPCDChange. CDate throws on text that is
            ' not a date.
            bAge = True
            dtDOB = CDate(Value)
            DateOfBirthChange()
        End Set
    End Property

    Public Property Gender()
        Get
            Return strGender
        End Get
        Set(ByVal Value)
            ' Unlike State and City, Gender runs its hooks on every assignment, changed or not:
            ' GenderChange, then GetSumAssuredMultiple, then PopulateUpfront when LoadEXE is on.
            strGender = CStr(Value)
            GenderChange()
            GetSumAssuredMultiple()
            If LoadEXE Then
                PopulateUpfront()
            End If
        End Set
    End Property

    Public Property AgeProof()
        Get
            Return strAgeProof
        End Get
        Set(ByVal Value)
            strAgeProof = CStr(Value)
            If LoadEXE Then
                PopulateUpfront()
            End If
        End Set
    End Property

    Public Property MaritalStatus()
        Get
            Return strMaritalStatus
        End Get
        Set(ByVal Value)
            ' Compared before CStr, so assigning the same text is a no-op and MaritalChange runs
            ' only on a real change.
            If strMaritalStatus <> Value Then
                strMaritalStatus = CStr(Value)
                MaritalChange()
            End If
        End Set
    End Property

    Public Property NoServiceTax()
        Get
            Return blnNoServiceTax
        End Get
        Set(ByVal Value)
            ' Refreshes the upfront figures while LoadEXE is on. This per-instance flag is
            ' separate from the shared ServiceTaxNotApplicable flag, which the EBI calculators
            ' read from their input instead.
            blnNoServiceTax = CBool(Value)
            If LoadEXE Then
                PopulateUpfront()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Staff and IsStaff share blnIsStaff. Only Staff refreshes the upfront figures, so code that
    ''' sets IsStaff gets no PopulateUpfront call.
    ''' </summary>
    Public Property Staff()
        Get
            Return blnIsStaff
        End Get
        Set(ByVal Value)
            blnIsStaff = CBool(Value)
            If LoadEXE Then
                PopulateUpfront()
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationNumber()
        Get
            Return strApplicationNumber_ForPQSReport
        End Get

    End Property

    ''' <summary>
    ''' Shared: reading or writing Combo on any product control sees the same flag, and CBool throws
    ''' on text other than a Boolean or number.
    ''' </summary>
    Public Shared Property Combo()
        Get
            Return blnIsCombo
        End Get
        Set(ByVal Value)
            blnIsCombo = CBool(Value)
        End Set
    End Property

    ''' <summary>
    ''' Shared switch that gates PopulateUpfront in the setters above. While False, those setters
    ''' skip the upfront refresh entirely.
    ''' </summary>
    Public Shared Property LoadEXE()
        Get
            Return blnIsLoadEXE
        End Get
        Set(ByVal Value)
            blnIsLoadEXE = CBool(Value)
        End Set
    End Property

    ''' <summary>
    ''' Read by SetPayModeIndex with a late-bound ToUpper. It must therefore be set before
    ''' SetPayModeIndex runs, because Nothing there throws.
    ''' </summary>
    Public Shared Property BaseProdPaymentMode()
        Get
            Return strBaseProdPaymentMode
        End Get
        Set(ByVal Value)
            strBaseProdPaymentMode = CStr(Value)
        End Set
    End Property

    Public Shared Property BaseProdECSCityIndex()
        Get
            Return strBaseProdECSCityIndex
        End Get
        Set(ByVal Value)
            strBaseProdECSCityIndex = CShort(Value)
        End Set
    End Property
    ''' <summary>
    ''' The stored text is used as a Crystal report parameter name in GenerateComboEBI, so it must
    ''' name a parameter that the loaded template defines.
    ''' </summary>
    Public Shared Property HealthP()
        Get
            Return strHealthP
        End Get
        Set(ByVal Value)
            strHealthP = CStr(Value)
        End Set
    End Property

    Public Shared Property PureProtect()
        Get
            Return strPureProtect
        End Get
        Set(ByVal Value)
            strPureProtect = CStr(Value)
        End Set
    End Property
    Public Shared Property LifeGuard()
        Get
            Return strLifeGuard
        End Get
        Set(ByVal Value)
            strLifeGuard = CStr(Value)
        End Set
    End Property


    ''' <summary>
    ''' Instance property over a shared field: setting it through one control changes what every
    ''' control reads.
    ''' </summary>
    Public Property ServiceTaxNotApplicable()
        Get
            Return bServiceTaxNotApplicable
        End Get
        Set(ByVal Value)
            bServiceTaxNotApplicable = CBool(Value)
        End Set
    End Property

    Public Property paymentMode()
        Get
            Return Product.strPaymentMode
        End Get
        Set(ByVal Value)
            ' Assigned without CStr, so a non-string value goes through implicit conversion to
            ' String, and the shared field changes for every control.
            Product.strPaymentMode = Value
        End Set
    End Property

    Public Property DistanceMarket()
        Get
            Return bDistanceMarket
        End Get
        Set(ByVal Value)
            bDistanceMarket = CBool(Value)
        End Set
    End Property

#End Region

#Region " Shared function for all products"
    ''' <summary>
    ''' Shows the ACR dialog modally for the given application number. Only a Yes result counts as
    ''' True, and the dialog is closed on both paths.
    ''' </summary>
    Public Function ShowACR(ByVal AppNo As String) As Boolean
        Dim objACR As New ACR

        objACR.ApplicationNumber = AppNo
        If objACR.ShowDialog() = DialogResult.Yes Then
            objACR.Close()
            Return True
        Else
            objACR.Close()
            Return False
        End If
    End Function

    Public Function ShowPopUp() As Boolean
        Dim strType As String
        Dim blnRes As Boolean
        Dim STRQUERY As String
        Dim STRQUERY1 As String

        STRQUERY = "Select Type from Product where ProductAlreadyLoaded = True and Type = 'HEALTH'"
        STRQUERY1 = "Select Max(ProductSequence) from Product where ProductAlreadyLoaded = True"

        ' Integer.Parse needs the scalar, the highest ProductSequence among loaded products, as
        ' numeric text. Only when that maximum is 1 does the HEALTH query run, picking HEALTH or
        ' ULIPorTRAD as the type.
        If Integer.Parse(objDB.ExecuteSQLQuery(STRQUERY1, DBSQL.ReturnType.Scaler)) = 1 Then
            If objDB.ExecuteSQLQuery(STRQUERY, DBSQL.ReturnType.HasRecords) Then
                strType = "HEALTH"
            Else
                strType = "ULIPorTRAD"
            End If
            blnRes = False
        Else
        End If
        Return blnRes
    End Function

    Public Function GenerateQPE(Optional ByVal RemoveBRECall As Boolean = False)
        Dim dsQPEIcareAttach As New DataSet
        ' Sample.xml in the working folder is the template: ReadXml loads its schema and rows
        ' before the product writes into it. This read sits outside the Try, so a missing or
        ' malformed template throws to the caller.
        Dim strFileName As String = dbUtility.getWorkingFolderPath & "Sample.xml"
        Dim xmlMode As XmlReadMode = dsQPEIcareAttach.ReadXml(strFileName)

        Try
            ' Order matters: the applicant data is written first, then the product data with
            ' product id 0, both into the template DataSet.
            WriteApplicantData(dsQPEIcareAttach)
            WriteProductData(dsQPEIcareAttach, 0)
            ' With the BRE call the filled set is written to the engine's input file. Without it
            ' the set is kept in dsQPE instead, and nothing is written to disk.
            If Not RemoveBRECall Then
                dsQPEIcareAttach.WriteXml("C:\Blaze\Advisor61\Sample.xml")

            Else
                dsQPE = dsQPEIcareAttach
            End If

            dsQPEIcareAttach.Dispose()
        Catch ex As Exception
            ' A failure while filling or writing is logged and the method carries on, so the batch
            ' below can still run against an older input file.
            Common.WriteString("GenerateQPE : Write Sample XML " & ex.Message.ToString)
        End Try

        Try
            ' Runs Run.bat with the argument QPE from the engine folder in a hidden window and
            ' waits for it to exit, so BREStatus reads STATUS.xml only after the batch has
            ' finished.
            If Not RemoveBRECall Then
                Dim RunBat As New Process()
                RunBat.StartInfo.UseShellExecute = True
                RunBat.StartInfo.WorkingDirectory = "C:\Blaze\OfflineDeployment"
                RunBat.StartInfo.FileName = "Run.bat"
                RunBat.StartInfo.Arguments = "QPE"
                RunBat.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                RunBat.Start()
                RunBat.WaitForExit()
            End If
        Catch ex As Exception
            Common.WriteString("GenerateQPE : Process Call " & ex.Message.ToString)
        End Try

        ' With RemoveBRECall True, BREStatus returns True at once without reading the status file
        ' or clearing the QPE tables.
        BREStatus(RemoveBRECall)

    End Function

    ''' <summary>
    ''' Runs the same steps as GenerateQPE, including the same log labels, so its failures appear in
    ''' the log under the GenerateQPE names.
    ''' </summary>
    Public Function GenerateQPEIcareAttach(Optional ByVal RemoveBRECall As Boolean = False)
        Dim dsQPEIcareAttach As New DataSet
        Dim strFileName As String = dbUtility.getWorkingFolderPath & "Sample.xml"
        Dim xmlMode As XmlReadMode = dsQPEIcareAttach.ReadXml(strFileName)

        Try

            WriteApplicantData(dsQPEIcareAttach)
            WriteProductData(dsQPEIcareAttach, 0)
            If Not RemoveBRECall Then
                dsQPEIcareAttach.WriteXml("C:\Blaze\Advisor61\Sample.xml")

            Else
                dsQPE = dsQPEIcareAttach
            End If

            dsQPEIcareAttach.Dispose()
        Catch ex As Exception
            Common.WriteString("GenerateQPE : Write Sample XML " & ex.Message.ToString)
        End Try

        Try
            If Not RemoveBRECall Then
                Dim RunBat As New Process()
                RunBat.StartInfo.UseShellExecute = True
                RunBat.StartInfo.WorkingDirectory = "C:\Blaze\OfflineDeployment"
                RunBat.StartInfo.FileName = "Run.bat"
                RunBat.StartInfo.Arguments = "QPE"
                RunBat.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                RunBat.Start()
                RunBat.WaitForExit()
            End If
        Catch ex As Exception
            Common.WriteString("GenerateQPE : Process Call " & ex.Message.ToString)
        End Try

        BREStatus(RemoveBRECall)

    End Function

#End Region

    Public Function QPE(ByRef objFrmProduct As Object, ByVal strReport As String)
        ' Clears the shared Combo flag for every product control before anything else, even when
        ' validation then fails.
        Combo = False

        If Me.ValidateInputData Then
            Cursor = Cursors.WaitCursor
            ' IsIcareII is read before generation and insertion run, and that captured value is
            ' what OpenReport receives.
            Dim blnIsIcareII As Boolean = Me.IsIcareII
            ' True skips the external engine: the filled data set stays in dsQPE, and BREStatus
            ' returns True without reading a status file.
            GenerateQPE(True)
            ' Applicant data is inserted as a QPE record with sequence 1 before the report opens,
            ' so the report reads the freshly inserted row.
            Me.InsertApplicantData("QPE", 1)
            Me.OpenReport(strReport, blnIsIcareII)
            Cursor = Cursors.Default
        End If
    End Function


#Region "Enable Func"
    ''' <summary>
    ''' Event handler for a payment-mode ComboBox. It shows the ECS group or the credit-card group
    ''' directly under this control depending on the chosen text, moves the GPBelow group and the
    ''' payment-mode label to follow, and copies the mode text into that label.
    ''' </summary>
    Public Function ecsOrCCEnable(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim introw, introwcc As Integer
        Dim introwHealth As Integer
        Dim introwECS As Integer
        Dim introwGP As Integer
        Dim x As Integer
        ' Finds, by name, the form-level controls it moves: the ECS group, the credit-card group,
        ' the payment-mode label, this control and GPBelow. When a name is missing its index stays
        ' 0, and control 0 of the form is moved instead.
        For x = 0 To Me.Parent.FindForm().Controls.Count - 1
            If Me.Parent.FindForm().Controls(x).Name = "gbECSdd" Then
                introw = x
            ElseIf Me.Parent.FindForm().Controls(x).Name = "gbCreditCard" Then
                introwcc = x
            ElseIf Me.Parent.FindForm().Controls(x).Name = "lblPaymentMode" Then
                introwHealth = x
            ElseIf Me.Parent.FindForm().Controls(x).Name = Me.Name.ToString Then
                introwECS = x
            ElseIf Me.Parent.FindForm().Controls(x).Name = "GPBelow" Then
                introwGP = x
            End If
        Next

        Dim paymentMode As System.Windows.Forms.ComboBox
        paymentMode = CType(sender, System.Windows.Forms.ComboBox)
        ' IndexOf(...) > 0 needs the marker after the first character, so "Monthly-ECS" (index 8)
        ' matches while text starting with "ECS" falls through to the next test.
        If paymentMode.Text.ToUpper.IndexOf("ECS") > 0 Then
            Dim spacing As Int32 = 0
            Dim ppind As Int32 = 0
            Dim ppindcc As Int32 = 0

            ' Worked layout: with this control at Y 100 and 200 high and an ECS group 80 high,
            ' both groups go to Y 300 and GPBelow to Y 380, all at X 6.
            spacing = Me.Parent.FindForm().Controls(introwECS).Height
            ppind = Me.Parent.FindForm.Controls(introwECS).Location.Y
            ppindcc = Me.Parent.FindForm.Controls(introw).Height
            Me.Parent.FindForm().Controls(introwcc).Visible = False
            Me.Parent.FindForm().Controls(introw).Visible = True

            ppind = Me.Parent.FindForm.Controls(introwECS).Location.Y
            Me.Parent.FindForm().Controls(introw).Location = New System.Drawing.Point(6, ppind + spacing)
            Me.Parent.FindForm().Controls(introwcc).Location = New System.Drawing.Point(6, ppind + spacing)
            Me.Parent.FindForm().Controls(introwGP).Location = New System.Drawing.Point(6, ppind + spacing + ppindcc)
        ElseIf paymentMode.Text.ToUpper.IndexOf("CC") > 0 Or paymentMode.Text.ToUpper.IndexOf("CREDIT") > 0 Then

            Dim spacing As Int32 = 0
            Dim ppind As Int32 = 0
            Dim ppindcc As Int32 = 0
            spacing = Me.Parent.FindForm().Controls(introwECS).Height
            ppind = Me.Parent.FindForm.Controls(introwECS).Location.Y
            ppindcc = Me.Parent.FindForm.Controls(introwcc).Height
            Me.Parent.FindForm().Controls(introw).Visible = False
            Me.Parent.FindForm().Controls(introwcc).Visible = True

            Me.Parent.FindForm().Controls(introwcc).Location = New System.Drawing.Point(6, ppind + spacing)
            Me.Parent.FindForm().Controls(introw).Location = New System.Drawing.Point(6, ppind + spacing)
            Me.Parent.FindForm().Controls(introwGP).Location = New System.Drawing.Point(6, ppind + spacing + Me.Parent.FindForm().Controls(introwcc).Height)
        Else
            ' Neither group shows. GPBelow moves directly under this control, and both hidden
            ' groups are placed beneath GPBelow.
            Me.Parent.FindForm().Controls(introw).Visible = False
            Me.Parent.FindForm().Controls(introwcc).Visible = False
            Me.Parent.FindForm().Controls(introwGP).Location = New System.Drawing.Point(6, Me.Parent.FindForm().Controls(introwECS).Location.Y + Me.Parent.FindForm().Controls(introwECS).Height)
            Me.Parent.FindForm().Controls(introwcc).Location = New System.Drawing.Point(6, Me.Parent.FindForm().Controls(introwECS).Location.Y + Me.Parent.FindForm().Controls(introwECS).Height + Me.Parent.FindForm().Controls(introwGP).Height)
            Me.Parent.FindForm().Controls(introw).Location = New System.Drawing.Point(6, Me.Parent.FindForm().Controls(introwECS).Location.Y + Me.Parent.FindForm().Controls(introwECS).Height + Me.Parent.FindForm().Controls(introwGP).Height)
        End If

        ' The label goes below the ECS group's current position plus its height plus GPBelow's
        ' height, whichever group is showing. With the ECS group at Y 300 and 80 high and GPBelow
        ' 50 high, the label lands at Y 430.
        Me.Parent.FindForm().Controls(introwHealth).Location = New System.Drawing.Point(6, Me.Parent.FindForm().Controls(introw).Location.Y + Me.Parent.FindForm().Controls(introw).Height + Me.Parent.FindForm().Controls(introwGP).Height)
        Me.Parent.FindForm().Controls(introwHealth).Text = paymentMode.Text

    End Function

#End Region

#Region " BRE Call "


    Public Function BREStatus(Optional ByVal QPE As Boolean = False) As Boolean
        Try

            ' QPE True means the engine was skipped, so the status file is not read and the
            ' staging tables are left as they are.
            If QPE Then
                BREStatus = True
            Else

                Dim dsQPEIcareAttach As New DataSet
                Dim strFileName As String = "C:\Blaze\Advisor61\STATUS.xml"
                Dim xmlMode As XmlReadMode = dsQPEIcareAttach.ReadXml(strFileName)
                ' Only the first cell of the first row is checked, case-insensitively, against
                ' PASS. On failure the second cell of that row is logged as the reason.
                If dsQPEIcareAttach.Tables(0).Rows(0)(0).ToString.ToUpper = "PASS" Then
                    BREStatus = True
                Else
                    BREStatus = False
                    Common.WriteString("BREStatus Call :" & dsQPEIcareAttach.Tables(0).Rows(0)(1).ToString)
                    MessageBox.Show("Please contact administrator(BRE).", "BRE ERROR")
                End If
                ' The three QPE staging tables are emptied after every status read, pass or fail.
                ' If reading STATUS.xml throws, the purge is skipped and the function returns its
                ' default False.
                strDeleteQPE(0) = "Delete * from QPE_LA_CUSTOMER_DETAILS"
                strDeleteQPE(1) = "Delete * from QPE_LA_PRODUCT_DETAILS"
                strDeleteQPE(2) = "Delete * from QPE_BRE_DETAILS"
                objDB.ExecuteNonSql(strDeleteQPE)

            End If
        Catch ex As Exception
            ' Any failure, including a missing or empty status file, lands here: it is logged and
            ' the user is shown a message pointing at the runtime.
            Common.WriteString("BREStatus Call :" & ex.Message)
            MessageBox.Show("Error Reading Status.xml. Please Check if " & "Java 1.5" & " is installed.")
        End Try

    End Function
#End Region

#Region "Open Function"
    ''' <summary>
    ''' Opens Combo.rpt from the 8.5 folder under the working folder in the viewer, without the
    ''' group tree. The Random table is not refilled first.
    ''' </summary>
    Public Function ComboReport()
        Dim crvReport As New CRV
        crvReport.rd.Load(dbUtility.getWorkingFolderPath & "8.5\Combo.rpt")
        crvReport.CrystalReportViewer1.ReportSource = crvReport.rd
        crvReport.CrystalReportViewer1.DisplayGroupTree = False
        crvReport.Show()
    End Function

    Public Function CReport(ByVal strEBIFile As String)
        Try
            ' The report code picks how the Random table is refilled before the report opens: HS,
            ' one of the listed codes, or InsertRandom for every other code. The code also names
            ' the .rpt file under the 8.5 folder.
            If strEBIFile = "HS" Then
                InsertRandomHS()
            ElseIf strEBIFile = "SS" Or strEBIFile = "AP" Or strEBIFile = "SKA" Or strEBIFile = "PW" Or strEBIFile = "ACE" Or strEBIFile = "AW" Or strEBIFile = "AN" Or strEBIFile = "LSPA" Or strEBIFile = "PINSUP" Or strEBIFile = "EW" Or strEBIFile = "EL" Or strEBIFile = "IE" Or strEBIFile = "PC" Or strEBIFile = "WB" Or strEBIFile = "GIP" Or strEBIFile = "SR" Or strEBIFile = "SRSP" Then
                InsertRandomSS()
            Else
                InsertRandom()
            End If

            Dim crvReport As New CRV
            crvReport.rd.Load(dbUtility.getWorkingFolderPath & "8.5\" & strEBIFile & ".rpt")
            crvReport.CrystalReportViewer1.ReportSource = crvReport.rd
            crvReport.CrystalReportViewer1.DisplayGroupTree = False
            crvReport.PQSorQPE = CRV.PQSQPE.EBI
            crvReport.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' Unlike the one-argument overload, this one has no Try, so a missing report file throws to
    ''' the caller. Its own list of codes goes to InsertRandomRGF with isRGF, and its shorter list
    ''' goes to InsertRandomSS.
    ''' </summary>
    Public Function CReport(ByVal strEBIFile As String, ByVal isRGF As Boolean)

        If strEBIFile = "HS" Then
            InsertRandomHS()
        ElseIf strEBIFile = "SS" Or strEBIFile = "AP" Or strEBIFile = "SKA" Or strEBIFile = "PW" Or strEBIFile = "ACE" Or strEBIFile = "AW" Or strEBIFile = "LSPA" Then
            InsertRandomSS()
        ElseIf strEBIFile = "LLW" Or strEBIFile = "LTPR" Or strEBIFile = "LSWII" Or strEBIFile = "SKP" Or strEBIFile = "ShubhLife" Or strEBIFile = "ShubhRetirement" Or strEBIFile = "ShubhRetirementSP" Then
            InsertRandomRGF(isRGF)
        Else
            InsertRandom()
        End If

        Dim crvReport As New CRV
        crvReport.rd.Load(dbUtility.getWorkingFolderPath & "8.5\" & strEBIFile & ".rpt")
        crvReport.CrystalReportViewer1.ReportSource = crvReport.rd
        crvReport.CrystalReportViewer1.DisplayGroupTree = False
        crvReport.PQSorQPE = CRV.PQSQPE.EBI
        crvReport.Show()

    End Function

    ''' <summary>
    ''' The report path is relative to the working folder, and the AppNo parameter is always "1"
    ''' whatever application was generated. The viewer is marked as a QPE view.
    ''' </summary>
    Public Sub OpenReport(ByVal strReportName As String, ByVal isIcareII As Boolean)
        Dim crvReport As New CRV
        crvReport.rd.Load(dbUtility.getWorkingFolderPath & strReportName)
        crvReport.rd.SetParameterValue("AppNo", "1")

        crvReport.CrystalReportViewer1.ReportSource = crvReport.rd
        crvReport.CrystalReportViewer1.DisplayGroupTree = False
        crvReport.PQSorQPE = CRV.PQSQPE.QPE
        crvReport.Show()
    End Sub
#End Region

#Region "Populate Combos"
    ''' <summary>
    ''' Adds one row to the Combo table: the product name, the first premium as given, then the
    ''' first-premium total and base premium scaled by the payment mode.
    ''' </summary>
    Public Sub InsertIntoCombo(ByVal strProdName As String, ByVal intTotalFirstPrem As Integer, ByVal strMode As String, ByVal intBasePrem As Integer)
        Dim intTotalFPD As Integer
        Dim intBasePremYearly As Integer
        Dim objDB As New DBSQL

        Dim strCOMBO(1) As String
        ' Yearly or annual keeps both figures and half-yearly doubles both. Monthly cash, cheque
        ' or demand draft triples the first-premium total and multiplies the base by 12, so a
        ' first premium of 1000 and a base of 800 give 3000 and 9600. Integer arithmetic throws on
        ' overflow.
        If strMode.Trim().ToUpper = "YEARLY" Or strMode.Trim().ToUpper = "ANNUAL" Then
            intTotalFPD = intTotalFirstPrem
            intBasePremYearly = intBasePrem
        ElseIf strMode.Trim().ToUpper = "HALF-YEARLY" Then
            intTotalFPD = intTotalFirstPrem * 2
            intBasePremYearly = intBasePrem * 2
        ElseIf strMode.Trim().ToUpper = "MONTHLY-CASH" Or strMode.Trim().ToUpper = "MONTHLY-CHEQUE" Or strMode.Trim().ToUpper = "MONTHLY-DEMAND DRAFT" Then
            intTotalFPD = intTotalFirstPrem * 3
            intBasePremYearly = intBasePrem * 12
        Else

            intTotalFPD = intTotalFirstPrem * 6
            intBasePremYearly = intBasePrem * 12
        End If

        ' One product name is stored under a fixed longer label. Every other name has its
        ' apostrophes doubled so it stays inside the SQL string literal.
        If strProdName = "Pinnacle II" Then
            strCOMBO(0) = "Insert into Combo values ('Pinnacle II - unit linked insurance plan','" & intTotalFirstPrem & "','" & intTotalFPD & "','" & intBasePremYearly & "')"
        Else
            strCOMBO(0) = "Insert into Combo values ('" & strProdName.Replace("'", "''") & "','" & intTotalFirstPrem & "','" & intTotalFPD & "','" & intBasePremYearly & "')"
        End If

        objDB.ExecuteNonSql(strCOMBO)
        objDB = Nothing
    End Sub
    Protected Function SetPayModeIndex(ByVal Indx As Int16) As Int16
        ' Maps a requested payment-mode index against the base product's mode. A yearly base
        ' forces 0; a half-yearly base keeps 0 or 1 and turns 2 or more into 0; any other base
        ' keeps the index. For example, half-yearly with 3 gives 0, and with 1 gives 1.
        If BaseProdPaymentMode.ToUpper() = "YEARLY" Then
            Return 0
        ElseIf BaseProdPaymentMode.toupper() = "HALF-YEARLY" Then
            If Indx < 2 Then
                Return Indx
            Else
                Return 0
            End If
        Else

            Return Indx
        End If
    End Function

    Protected Enum DropDownName
        PayModeRP
        PayModeFPD
        PayModeLGSP
        ECS
        IncomeProof
        AddressProof
        IdentityProof
        IdentityProofOnlyPAN
        PayModePIN
        Health
        PayModeOnlyYrly
        PayModeWLGSIP
        PayModeCAB
        PayModeBluechip
    End Enum
    Protected Sub PopulatePayModeRP(ByRef DD As ComboBox, ByVal DDName As DropDownName, Optional ByVal blnExcute As Boolean = True)
        Dim strQuery As String
        Dim ds As DataSet
        Dim i As Integer
        Dim objDB As New DBSQL
        ' Fills more than payment modes: each DropDownName value picks one query, the list is
        ' cleared, and then the first column of each row is added in query order.
        If DDName = DropDownName.PayModeRP Then
            ' With blnExcute True, the RP list is limited to Yearly and Monthly-ECS. False offers
            ' every RP mode in the table.
            If blnExcute Then
                strQuery = "select Modes from PayMode where Type='RP' and Modes in ('Yearly','Monthly-ECS') "
            Else
                strQuery = "select Modes from PayMode where Type='RP' "
            End If

        ElseIf DDName = DropDownName.PayModeFPD Then
            strQuery = "select Modes from PayMode where Type='FPD'"
        ElseIf DDName = DropDownName.PayModeLGSP Then
            strQuery = "select Modes from PayMode where Type='LGSP'"
        ElseIf DDName = DropDownName.PayModePIN Then
            strQuery = "select Modes from PayMode where Type='PIN'"
        ElseIf DDName = DropDownName.Health Then
            strQuery = "select Modes from PayMode where Type='Health'"

        ElseIf DDName = DropDownName.ECS Then
            strQuery = "Select ECSCity from ECS Order by ECSCity"
        ElseIf DDName = DropDownName.IncomeProof Then
            ' Proof queries return Description and Codes, but only Description reaches the list.
            ' FindProofCode turns a chosen description back into its code.
            strQuery = "Select Description,Codes from Proofs where Type='INCOME' ORDER BY Description"
        ElseIf DDName = DropDownName.IdentityProof Then
            strQuery = "Select Description,Codes from Proofs where Type='IDENTITY' ORDER BY Description"
        ElseIf DDName = DropDownName.IdentityProofOnlyPAN Then
            strQuery = "Select Description,Codes from Proofs where Type='IDENTITY' and Codes = 'PAN' ORDER BY Description"

        ElseIf DDName = DropDownName.AddressProof Then
            strQuery = "Select Description,Codes from Proofs where Type='ADDRESS' ORDER BY Description"
        ElseIf DDName = DropDownName.PayModeOnlyYrly Then
            strQuery = "select Modes from PayMode where Type='LTP' "

        ElseIf DDName = DropDownName.PayModeWLGSIP Then
            strQuery = "select Modes from PayMode where Type='WLGSIP' "
        ElseIf DDName = DropDownName.PayModeCAB Then
            strQuery = "select Modes from PayMode where Type='CAB' "
        ElseIf DDName = DropDownName.PayModeBluechip Then
            strQuery = "select Modes from PayMode where Type='BLUECHIP' "
        End If
        ds = objDB.ExecuteSQLQuery(strQuery, DBSQL.ReturnType.DataSet)
        ' Cleared only after the query has run, so a failing query leaves the previous items in
        ' place.
        DD.Items.Clear()

        For i = 0 To ds.Tables(0).Rows.Count - 1
            DD.Items.Add(ds.Tables(0).Rows(i).Item(0).ToString)
        Next
        objDB = Nothing
    End Sub

    Public Function FindProofCode(ByVal desc As String) As String
        Dim strQuery As String
        Dim objDB As New DBSQL
        strQuery = "Select Codes from Proofs where Description = '" & desc.Replace("'", "''") & "' ORDER BY Description"
        ' An empty description returns an empty code without querying. Otherwise the scalar result
        ' of the Codes lookup is returned, with apostrophes doubled in the filter.
        If desc = "" Then
            FindProofCode = ""
        Else
            FindProofCode = objDB.ExecuteSQLQuery(strQuery, DBSQL.ReturnType.Scaler)
        End If
        objDB = Nothing
    End Function
#End Region

#Region "IncludingSTandCess"
    Public Function IncludingSTandCess(ByVal WithOutSTCEss As Double) As Double
        ' Adds the fixed 12.36 percent loading to the amount. 1000 gives 1123.6, and RGFFacor's
        ' 0.015 gives 0.016854.
        Return WithOutSTCEss + WithOutSTCEss * 0.1236

    End Function
#End Region

#Region "Combo EBI Generation "


    ''' <summary>
    ''' Opens one combined illustration for several products: the comma-separated names pick flags
    ''' on the ULIP or TRAD report template.
    ''' </summary>
    Public Sub GenerateComboEBI(ByVal strproductname As String)

        Dim objDB As New DBSQL
        Dim Prodname() As String
        Dim strbasecode As String
        Dim strquery As String
        Dim strResult As String
        Dim rptobject As New CRV
        ' Names are split on commas without trimming, so "A, B" yields " B", which matches no
        ' branch below. The first name alone decides between the ULIP and TRAD templates.
        Prodname = strproductname.Split(","c)
        strquery = "select TYPE from Product where ProductName = '" & Prodname(0).Replace("'", "''") & "'"
        strResult = objDB.ExecuteSQLQuery(strquery, DBSQL.ReturnType.Scaler)
        With rptobject
            .PQSorQPE = CRV.PQSQPE.EBI
            ' Every flag the chosen template takes is set False first, so only products in the
            ' list show. ULIP is matched after Trim and upper-casing, and any other type selects
            ' TRAD.rpt.
            If strResult.ToUpper.Trim = "ULIP" Then
                .rd.Load(dbUtility.getWorkingFolderPath & "8.5\ULIP.rpt")
                .rd.SetParameterValue("ISL", False)
                .rd.SetParameterValue("ISCB", False)

                .rd.SetParameterValue("LLS", False)
                .rd.SetParameterValue("LLSP", False)

                .rd.SetParameterValue("WA", False)

                .rd.SetParameterValue("LTP", False)
                .rd.SetParameterValue("LTS", False)
                .rd.SetParameterValue("LTSP", False)

                .rd.SetParameterValue("PLG", False)

                .rd.SetParameterValue("SKULRP", False)
                .rd.SetParameterValue("SKULSP", False)

                .rd.SetParameterValue("LSRP", False)

                .rd.SetParameterValue("LTG", False)
                .rd.SetParameterValue("LTM", False)

                .rd.SetParameterValue("PLP", False)
                .rd.SetParameterValue("LSP", False)
                .rd.SetParameterValue("LSPA", False)
                .rd.SetParameterValue("LSA", False)
                .rd.SetParameterValue("LSAP", False)

                .rd.SetParameterValue("SSGF", False)
                .rd.SetParameterValue("SSBF", False)

                .rd.SetParameterValue("EP", False)
                .rd.SetParameterValue("EP2", False)

                .rd.SetParameterValue("AL", False)

                .rd.SetParameterValue("AP", False)
                .rd.SetParameterValue("PW", False)
                .rd.SetParameterValue("AC", False)

                .rd.SetParameterValue("AW", False)
                .rd.SetParameterValue("PIN", False)
                .rd.SetParameterValue("SKA", False)
                .rd.SetParameterValue("SKM", False)
                .rd.SetParameterValue("LTPM", False)
                .rd.SetParameterValue("LTPR", False)
                .rd.SetParameterValue("LSW", False)

                .rd.SetParameterValue("LLW", False)
                .rd.SetParameterValue("LLPSP", False)

                .rd.SetParameterValue("PINII", False)


                .rd.SetParameterValue("LSWII", False)

                .rd.SetParameterValue("SKP", False)

                .rd.SetParameterValue("PINSUP", False)

                .rd.SetParameterValue("Elite_Life", False)
                .rd.SetParameterValue("EW", False)
                .rd.SetParameterValue("SR", False)

                .rd.SetParameterValue("WB", False)

                .rd.SetParameterValue("SR", False)
                .rd.SetParameterValue("SRSP", False)

            Else
                .rd.Load(dbUtility.getWorkingFolderPath & "8.5\TRAD.rpt")
                .rd.SetParameterValue("FEL", False)

                .rd.SetParameterValue("IA", False)

                .rd.SetParameterValue("LGWROP", False)
                .rd.SetParameterValue("LGROP", False)
                .rd.SetParameterValue("LGSP", False)
                .rd.SetParameterValue("SNP", False)
                .rd.SetParameterValue("SNPM", False)

                .rd.SetParameterValue("SKRP", False)

                .rd.SetParameterValue("CB", False)
                .rd.SetParameterValue("PP", False)

                .rd.SetParameterValue("WL", False)
                .rd.SetParameterValue("FS", False)
                .rd.SetParameterValue("GSIP", False)

                .rd.SetParameterValue("iAssure", False)

                .rd.SetParameterValue("HP", False)
            End If


            'Health Products
            .rd.SetParameterValue("DC", False)
            ' The health flags are reset after the If, so they start False on both templates.
            .rd.SetParameterValue("HA", False)
            .rd.SetParameterValue("HAPL", False)

            .rd.SetParameterValue("CANC", False)

            .rd.SetParameterValue("HC", False)

            .rd.SetParameterValue("HCII", False)

            .rd.SetParameterValue("CRIS", False)

            .rd.SetParameterValue("DCAss", False)
            .rd.SetParameterValue("DCAct", False)

            .rd.SetParameterValue("MA", False)

            .rd.SetParameterValue("HS", False)
            .rd.SetParameterValue("HSFS", False)
            ' Each name switches on its own flag. A name with no branch is ignored, several names
            ' can raise the same flag, and a flag raised once stays True for the rest of the loop.
            For i As Integer = 0 To Prodname.Length - 1
                If Prodname(i) = "Investshield Life New" Then
                    .rd.SetParameterValue("ISL", True)
                ElseIf Prodname(i) = "Investshield Cash Back" Then
                    .rd.SetParameterValue("ISCB", True)


                ElseIf Prodname(i) = "LifeLink Super" Then
                    .rd.SetParameterValue("LLS", True)
                ElseIf Prodname(i) = "LifeLink Super Pension" Then
                    .rd.SetParameterValue("LLSP", True)


                ElseIf Prodname(i) = "WealthAdvantage" Then
                    .rd.SetParameterValue("WA", True)


                ElseIf Prodname(i) = "LifeTime Plus" Then
                    .rd.SetParameterValue("LTP", True)
                ElseIf Prodname(i) = "LifeTime Super" Then
                    .rd.SetParameterValue("LTS", True)
                ElseIf Prodname(i) = "LifeTime Maxima" Then
                    .rd.SetParameterValue("LTM", True)
                ElseIf Prodname(i) = "Life Time Premier" Then
                    .rd.SetParameterValue("LTPR", True)
                ElseIf Prodname(i) = "LifeTime Super Pension" Then
                    .rd.SetParameterValue("LTSP", True)


                ElseIf Prodname(i) = "PremierLife Gold" Then
                    .rd.SetParameterValue("PLG", True)


                ElseIf Prodname(i) = "SmartKid New ULRP" Then
                    .rd.SetParameterValue("SKULRP", True)
                ElseIf Prodname(i) = "SmartKid New ULSP" Then
                    .rd.SetParameterValue("SKULSP", True)


                ElseIf Prodname(i) = "Life Stage RP" Then
                    .rd.SetParameterValue("LSRP", True)


                ElseIf Prodname(i) = "Life Time Gold" Then
                    .rd.SetParameterValue("LTG", True)
                ElseIf Prodname(i) = "LifeTime Maxima" Then
                    .rd.SetParameterValue("LTM", True)

                ElseIf Prodname(i) = "Premier Life Pension" Then
                    .rd.SetParameterValue("PLP", True)

                ElseIf Prodname(i) = "Life Stage Pension" Then
                    .rd.SetParameterValue("LSP", True)
                ElseIf Prodname(i) = "Life Stage Pension Advantage" Then
                    .rd.SetParameterValue("LSPA", True)
                ElseIf Prodname(i) = "Life Stage Assure" Then
                    .rd.SetParameterValue("LSA", True)
                ElseIf Prodname(i) = "Life Stage Assure Pension" Then
                    .rd.SetParameterValue("LSAP", True)

                ElseIf Prodname(i) = "Assure Life" Then
                    .rd.SetParameterValue("AL", True)

                ElseIf Prodname(i) = "SecureSave" Then
                    ' SecureSave raises one of two flags depending on SecureSaveType; any type
                    ' other than the guarantee-fund label raises SSBF.
                    If SecureSaveType = "SecureSave Guarantee Fund" Then
                        .rd.SetParameterValue("SSGF", True)
                    Else
                        .rd.SetParameterValue("SSBF", True)
                    End If

                ElseIf Prodname(i) = "Elite Pension" Then
                    .rd.SetParameterValue("EP", True)
                ElseIf Prodname(i) = "Elite Pension II" Then ' Adding the param to report for elite pension2
                    .rd.SetParameterValue("EP2", True)

                ElseIf Prodname(i) = "Assure Pension" Then
                    .rd.SetParameterValue("AP", True)

                ElseIf Prodname(i) = "Premier Wealth" Then
                    .rd.SetParameterValue("PW", True)

                ElseIf Prodname(i) = "Ace" Then
                    .rd.SetParameterValue("AC", True)

                ElseIf Prodname(i) = "Assure Wealth" Then
                    .rd.SetParameterValue("AW", True)
                ElseIf Prodname(i) = "Assuer Wealth Super" Then
                    .rd.SetParameterValue("AW", True)
                ElseIf Prodname(i) = "Assuer Wealth Plus" Then
                    .rd.SetParameterValue("AW", True)

                ElseIf Prodname(i) = "Pinnacle" Then
                    .rd.SetParameterValue("PIN", True)

                ElseIf Prodname(i) = "SmartKid Assure" Then
                    .rd.SetParameterValue("SKA", True)

                ElseIf Prodname(i) = "ForeverLife RP" Then
                    .rd.SetParameterValue("FEL", True)

                ElseIf Prodname(i) = "Immediate Annuity" Then
                    .rd.SetParameterValue("IA", True)

                ElseIf Prodname(i) = "LifeGuard" Then
                    ' The flag name comes from the shared LifeGuard property rather than a
                    ' literal, so that property must hold a parameter name the loaded template
                    ' defines.
                    .rd.SetParameterValue(strLifeGuard, True)

                ElseIf Prodname(i) = "PureProtect" Then
                    .rd.SetParameterValue("PP", True)
                ElseIf Prodname(i) = "Save N Protect" Then
                    .rd.SetParameterValue("SNP", True)
                ElseIf Prodname(i) = "Save N Protect Mass" Then
                    .rd.SetParameterValue("SNPM", True)


                ElseIf Prodname(i) = "SmartKid Regular Premium" Then
                    .rd.SetParameterValue("SKRP", True)


                ElseIf Prodname(i) = "Cash Bak" Then
                    .rd.SetParameterValue("CB", True)


                ElseIf Prodname(i) = "Whole Life" Then
                    .rd.SetParameterValue("WL", True)
                ElseIf Prodname(i) = "Future Secure" Then
                    .rd.SetParameterValue("FS", True)
                ElseIf Prodname(i) = "iAssure Single Premium" Then
                    .rd.SetParameterValue("iAssure", True)

                ElseIf Prodname(i) = "HomeProtect" Then
                    .rd.SetParameterValue("HP", True)

                ElseIf Prodname(i) = "LifeTime Pension Maxima" Then
                    .rd.SetParameterValue("LTPM", True)

                ElseIf Prodname(i) = "SmartKid Maxima" Then
                    .rd.SetParameterValue("SKM", True)

                    ' The below are all HEALTH prods
                ElseIf Prodname(i) = "Diabetes Care" Then
                    .rd.SetParameterValue("DC", True)
                ElseIf Prodname(i) = "Cancer Care" Then
                    .rd.SetParameterValue("CANC", True)
                ElseIf Prodname(i) = "Health Assure" Then
                    ' Same indirection as LifeGuard: the parameter raised is whatever name the
                    ' shared HealthP property holds.
                    .rd.SetParameterValue(strHealthP, True)
                ElseIf Prodname(i) = "Hospital Care" Then
                    .rd.SetParameterValue("HC", True)
                ElseIf Prodname(i) = "Hospital Care II" Then
                    .rd.SetParameterValue("HCII", True)
                ElseIf Prodname(i) = "Crisis Cover" Then
                    .rd.SetParameterValue("CRIS", True)
                ElseIf Prodname(i) = "Diabetes Assure" Then
                    .rd.SetParameterValue("DCAss", True)
                ElseIf Prodname(i) = "Diabetes Care Active" Then
                    .rd.SetParameterValue("DCAct", True)
                ElseIf Prodname(i) = "MediAssure" Then
                    .rd.SetParameterValue("MA", True)
                ElseIf Prodname(i) = "Health Saver" Then
                    .rd.SetParameterValue("HS", True)
                ElseIf Prodname(i) = "Health Saver Future Secure" Then
                    .rd.SetParameterValue("HSFS", True)
                ElseIf Prodname(i) = "LifeStage Wealth" Then
                    .rd.SetParameterValue("LSW", True)
                ElseIf Prodname(i) = "LifeLink Wealth SP" Then
                    .rd.SetParameterValue("LLW", True)
                ElseIf Prodname(i) = "LifeLink Pension SP" Then
                    .rd.SetParameterValue("LLPSP", True)
                ElseIf Prodname(i) = "PinnacleII" Then
                    .rd.SetParameterValue("PINII", True)
                ElseIf Prodname(i) = "Guaranteed SIP" Then
                    .rd.SetParameterValue("GSIP", True)
                ElseIf Prodname(i) = "Guaranteed Savings Insurance Plan" Then
                    .rd.SetParameterValue("GSIP", True)
                ElseIf Prodname(i) = "LifeStage WealthII" Then
                    .rd.SetParameterValue("LSWII", True)
                ElseIf Prodname(i) = "Shubh Life" Then
                    .rd.SetParameterValue("SL", True)
                ElseIf Prodname(i) = "SmartKid Premier" Then
                    .rd.SetParameterValue("SKP", True)
                ElseIf Prodname(i) = "Pinnacle Super" Then
                    .rd.SetParameterValue("PINSUP", True)
                ElseIf Prodname(i) = "Elite Life II" Then
                    .rd.SetParameterValue("Elite_Life", True)
                ElseIf Prodname(i) = "Elite Wealth II" Then
                    .rd.SetParameterValue("EW", True)
                ElseIf Prodname(i) = "Income Plan" Then
                    .rd.SetParameterValue("IP", True)
                ElseIf Prodname(i) = "Guaranteed Income Plan" Then
                    .rd.SetParameterValue("GIP", True)
                ElseIf Prodname(i) = "Shubh Retirement" Then
                    .rd.SetParameterValue("SR", True)
                ElseIf Prodname(i) = "Shubh Retirement SP" Then
                    .rd.SetParameterValue("SRSP", True)
                ElseIf Prodname(i) = "Wealth Builder II" Then
                    .rd.SetParameterValue("WB", True)
                End If
            Next
            ' The report is shown only after every flag is set, so the viewer renders the final
            ' combination.
            .CrystalReportViewer1.ReportSource = .rd
            .CrystalReportViewer1.DisplayGroupTree = False
            .Show()
        End With
    End Sub
    Public Sub GenerateEBIAttachment(ByVal reportType As String, ByVal prodName As String, ByVal rptName As String)
        Dim objDB As New DBSQL
        Dim strquery As String
        Dim strResult As String
        Dim rptobject As New CRV

        strquery = "select TYPE from Product where ProductName = '" & prodName.Replace("'", "''") & "'"
        strResult = objDB.ExecuteSQLQuery(strquery, DBSQL.ReturnType.Scaler)
        With rptobject
            .PQSorQPE = CRV.PQSQPE.EBI
            ' The template follows the product's TYPE, ULIP or anything else for TRAD. The listed
            ' flags are reset first; rptName and iCareII are set True after them, so those two win
            ' over any False above.
            If strResult.ToUpper.Trim = "ULIP" Then
                .rd.Load(dbUtility.getWorkingFolderPath & "8.5\ULIP.rpt")
                .rd.SetParameterValue("iCareII", False)
                .rd.SetParameterValue("SKS", False)
                .rd.SetParameterValue("WBII", False)
                .rd.SetParameterValue("ER", False)
                .rd.SetParameterValue("ERSP", False)
                .rd.SetParameterValue("GWP", False)

                .rd.SetParameterValue("ELII", False)
                .rd.SetParameterValue("EWII", False)
                .rd.SetParameterValue("iCareII", False)
            Else
                .rd.Load(dbUtility.getWorkingFolderPath & "8.5\TRAD.rpt")
                .rd.SetParameterValue("CashAdvantage", False)
                .rd.SetParameterValue("AB", False)
                .rd.SetParameterValue("IA", False)
                .rd.SetParameterValue("HPII", False)
                .rd.SetParameterValue("HPI", False)
                .rd.SetParameterValue("SS", False)
                .rd.SetParameterValue("LP", False)
                .rd.SetParameterValue("ASIP", False)
                .rd.SetParameterValue("iCareII", False)
            End If

            .rd.SetParameterValue(rptName, True)
            .rd.SetParameterValue("iCareII", True)
            .CrystalReportViewer1.ReportSource = .rd
            .CrystalReportViewer1.DisplayGroupTree = False
            .Show()
        End With
    End Sub
#End Region

#Region "Calculations"

    Public Function GetAgeCalcBD(ByVal PCDDate As Date) As Int16
        Dim DOBdate As Date
        ' Age at nearest birthday on PCDDate: completed years, plus one when six or more completed
        ' months have passed since the last birthday. DateOfBirth must hold a date, or CDate
        ' throws.
        DOBdate = CDate(DateOfBirth)
        Dim yearDiff As Int16 = Convert.ToInt16(PCDDate.Year) - Convert.ToInt16(DOBdate.Year)
        Dim monthDiff As Int16 = Convert.ToInt16(PCDDate.Month) - Convert.ToInt16(DOBdate.Month)
        Dim dayDiff As Int16 = Convert.ToInt16(PCDDate.Day) - Convert.ToInt16(DOBdate.Day)
        Dim acr As Int32
        Dim tempmndiff As Int32
        ' A negative day difference borrows a month, and a negative month count borrows a year,
        ' leaving completed years in yearDiff and completed months in acr.
        If dayDiff < 0 Then
            tempmndiff = monthDiff - 1
        Else
            tempmndiff = monthDiff
        End If
        If tempmndiff < 0 Then
            acr = tempmndiff + 12
        Else
            acr = tempmndiff
        End If
        If tempmndiff < 0 Then
            yearDiff = yearDiff - 1
        End If
        ' Birth on month 3 day 20 and a PCD on month 10 day 10, thirty calendar years on, gives 6
        ' months, so the age is 31. Birth on month 11 day 5 and a PCD on month 3 day 10 gives 4
        ' months and 29 years, so the age is 29. A negative year count never gets the extra year.
        If acr >= 6 And yearDiff >= 0 Then
            Return yearDiff + 1
        Else
            Return yearDiff
        End If


    End Function

    Public Function ageCalculation_ACBWhole(ByVal PCDDate As Date) As Int32
        Dim DOBdate As Date
        DOBdate = CDate(DateOfBirth)
        Dim tempMonth As Int32 = System.DateTime.Today.Month.ToString
        Dim tempyear As Int32 = System.DateTime.Today.Year.ToString
        Dim tempDate As Int32 = System.DateTime.Today.Day.ToString

        Dim yearDiff As Int16 = Convert.ToInt16(PCDDate.Year) - Convert.ToInt16(DOBdate.Year)
        Dim monthDiff As Int16 = Convert.ToInt16(PCDDate.Month) - Convert.ToInt16(DOBdate.Month)
        Dim dayDiff As Int16 = Convert.ToInt16(PCDDate.Day) - Convert.ToInt16(DOBdate.Day)
        Dim acr As Int32
        Dim tempmndiff As Int32
        ' the ACB field is calculated one month earlier, otherwise for back-dated PCD the ACR comes one month more
        If dayDiff < 0 Then
            ' Same borrow steps as GetAgeCalcBD: days short of the birth day cost a month, and
            ' months short of the birth month cost a year.
            tempmndiff = monthDiff - 1
        Else
            tempmndiff = monthDiff
        End If
        If tempmndiff < 0 Then
            acr = tempmndiff + 12
        Else
            acr = tempmndiff
        End If
        If tempmndiff < 0 Then
            yearDiff = yearDiff - 1
        End If
        ' Birth month 3 day 20 with a PCD on month 3 day 19, thirty years later, borrows to 11
        ' months and 29 years, so 29. On day 20 the result is 30. acr is at least 0 after the
        ' borrow, so completed years come back.
        If acr < 0 Then
            Return yearDiff - 1
        Else
            Return yearDiff
        End If

    End Function

    Public Overridable Sub AnnualLimitatVesting()

    End Sub

    ''' <summary>
    ''' Empty hooks a product may override. The setters above call AgeorPCDChange, MaritalChange,
    ''' PopulateUpfront, DateOfBirthChange, PersonalDetailChange, GenderChange and
    ''' GetSumAssuredMultiple.
    ''' </summary>
    Public Overridable Sub AgeorPCDChange()

    End Sub
    Public Overridable Sub MaritalChange()

    End Sub

    Public Overridable Sub PopulateUpfront()

    End Sub
    Public Overridable Sub CalcACB()

    End Sub

    Public Overridable Sub DateOfBirthChange()

    End Sub

    Public Overridable Sub PersonalDetailChange()

    End Sub
    Public Overridable Sub GenderChange()

    End Sub
    Public Overridable Sub GetSumAssuredMultiple()

    End Sub
#End Region

    Public Function sumProduct(ByVal dMaxPct As Double, ByVal dBalPct As Double, _
                  ByVal dProPct As Double, ByVal dPrePct As Double, _
                  ByVal dMaxChg As Double, ByVal dBalChg As Double, _
                  ByVal dProChg As Double, ByVal dPreChg As Double) As Double
        Try
            ' Weighted sum of four percentage and charge pairs. For example, 50 and 50 with
            ' charges 1.35 and 1.0, and the other two pairs zero, give 50 × 1.35 + 50 × 1.0 =
            ' 117.5.
            sumProduct = dMaxPct * dMaxChg + dBalPct * dBalChg + dProPct * dProChg + dPrePct * dPreChg
        Catch ex As Exception
            sumProduct = 0
        End Try

    End Function

    Public Function SetSummaryFPD(ByVal ProdFPD As String, ByVal AppFormNo As String)
        Dim ProdAmt, PQSAmt As Double
        Dim objDB As New DBSQL
        Dim strTotalFPDQuery(1) As String
        ' Adds this product's first premium deposit to the application's running TOTALFPD. A
        ' stored 12000 plus ProdFPD "3500" writes back 15500. Double.Parse throws on non-numeric
        ' ProdFPD before the database is touched.
        ProdAmt = Double.Parse(ProdFPD)
        PQSAmt = CDbl(objDB.ExecuteSQLQuery("Select TOTALFPD from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO = '" & AppFormNo.Replace("'", "''") & "'", DBSQL.ReturnType.Scaler))
        ' The new total is written as text, and the form number has its apostrophes doubled in
        ' both statements.
        strTotalFPDQuery(0) = "Update PQS_LA_CUSTOMER_DETAILS set TOTALFPD = '" & PQSAmt + ProdAmt & "' where APPLICATION_FORM_NO = '" & AppFormNo.Replace("'", "''") & "'"
        objDB.ExecuteNonSql(strTotalFPDQuery)
        objDB = Nothing
    End Function

    Public Sub QPE_Click(ByRef objProd As Object, ByVal rptName As String)
        ' Click variant of QPE. After validation, ShowPopUp decides whether to hand focus to
        ' objProd's combo pop-up instead of generating.
        If Me.ValidateInputData Then
            If ShowPopUp() Then
                ' Late-bound call: objProd must expose ComboShowPopUpFocus at run time, or a
                ' missing-member error is raised.
                objProd.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                ' Unlike QPE, this runs the external BRE batch and checks its status, and the
                ' report path is prefixed with the QPE folder.
                GenerateQPE()
                Me.InsertApplicantData("QPE", 1)
                Me.OpenReport("QPE" & "\" & rptName, Me.IsIcareII)
                Me.Cursor = Cursors.Default
            End If

        End If
    End Sub
    Public Function InsertRandom() As String
        Dim objDB As New DBSQL
        Dim SQLQueries(2) As String
        SQLQueries(0) = "Delete * from Random"
        ' Keeps one row in Random: all rows are deleted, then a code is inserted made of a fixed
        ' prefix, ten times GuaranteedReturnFactor and five random lowercase letters, with that
        ' ten-times value in the second column.
        SQLQueries(1) = "Insert into Random values ('RGF-11/ " & GuaranteedReturnFactor * 10 & " / " & RandomString(5, True) & " ', " & GuaranteedReturnFactor * 10 & ",'')"
        objDB.ExecuteNonSql(SQLQueries)
        objDB = Nothing
    End Function
    Public Function InsertRandomRGF(ByVal isRGF As Boolean) As String
        Dim objDB As New DBSQL
        Dim msg As String
        Dim SQLQueries(2) As String
        SQLQueries(0) = "Delete * from Random"
        ' Without RGF, the code is blank padding plus the random letters, with 0 and "RGF Opted
        ' for: No" as the value and message.
        If Not isRGF Then
            msg = "RGF Opted for: No"
            SQLQueries(1) = "Insert into Random values ('                " & RandomString(5, True) & " ', 0,'" & msg & "')"
        Else
            ' With RGF, the message carries RGF_TranchTerm and the instance's RGFTranch_term, so 5
            ' and 5 give "RGF (5) Opted for:  Yes - 5 Year Term". The code carries RGF_TranchTerm
            ' and ten times GuaranteedReturnFactor.
            msg = "RGF (" & RGF_TranchTerm.ToString().Trim() & ") Opted for:  Yes - " & RGFTranch_term.ToString().Trim() & " Year Term"
            SQLQueries(1) = "Insert into Random values ('RGF-" & RGF_TranchTerm & " / " & GuaranteedReturnFactor * 10 & " / " & RandomString(5, True) & " ', " & GuaranteedReturnFactor * 10 & ",'" & msg & "')"
        End If
        objDB.ExecuteNonSql(SQLQueries)
        objDB = Nothing
    End Function

    Public Function InsertRandomSS() As String
        Dim objDB As New DBSQL
        Dim SQLQueries(2) As String
        SQLQueries(0) = "Delete * from Random"
        ' Only the random letters and a fixed 00.00 are stored, with no RGF prefix or message.
        SQLQueries(1) = "Insert into Random values ('" & RandomString(5, True) & " ','00.00','')"
        objDB.ExecuteNonSql(SQLQueries)
        objDB = Nothing
    End Function

    Public Function InsertRandomHS() As String
        Dim objDB As New DBSQL
        Dim SQLQueries(2) As String
        SQLQueries(0) = "Delete * from Random"
        ' Writes the same row as InsertRandomSS.
        SQLQueries(1) = "Insert into Random values ('" & RandomString(5, True) & " ','00.00','')"
        objDB.ExecuteNonSql(SQLQueries)
        objDB = Nothing
    End Function

    Private Function RandomString(ByVal size As Integer, ByVal lowerCase As Boolean) As String
        Dim builder As New StringBuilder()
        Dim ch As Char
        Dim i As Integer
        ' Each call seeds a new Random from the system clock, so calls made within the same clock
        ' tick can return the same letters.
        Dim objRandom As New Random()
        For i = 0 To size - 1
            ' 26 × NextDouble() + 65 lies in [65, 91). Convert.ToInt32 rounds to nearest, so codes
            ' 65 to 91 occur, and 91 is '['.
            ch = Convert.ToChar(Convert.ToInt32(26 * objRandom.NextDouble() + 65))
            builder.Append(ch)
        Next i
        ' The lowercase result returns before the '[' replacement. The uppercase result has each
        ' '[' turned into 'i'.
        If lowerCase Then
            Return builder.ToString().ToLower()
        End If
        builder.Replace("[", "i")
        Return builder.ToString()

    End Function

    Private Function RandomNumber(ByVal min As Integer, ByVal max As Integer) As Integer
        Dim objRandom As New Random()
        ' Next excludes max, so GetAlphaNum's call yields 1000 to 9998, always four digits.
        Return objRandom.Next(min, max)
    End Function

    Public Function GetAlphaNum() As String
        Dim builder As New StringBuilder()
        ' Ten characters in all: four lowercase letters, a four-digit number and two uppercase
        ' letters, for example "kqzd4821MX". An uppercase '[' shows as 'i'.
        builder.Append(RandomString(4, True))
        builder.Append(RandomNumber(1000, 9999))
        builder.Append(RandomString(2, False))
        Return builder.ToString()
    End Function
    Public Function ValidateFunds(ByVal txtFRDGrowth As TextBox, ByVal txtFRDBalance As TextBox, ByVal txtFRDProtecter As TextBox, ByVal txtFRDPreserver As TextBox, ByVal StrProductName As String) As Boolean
        Dim dblFunds As Double
        ' Blank boxes count as 0. Double.Parse throws on any other non-numeric text, and that
        ' exception reaches the caller.
        If txtFRDGrowth.Text <> "" Then
            dblFunds = Double.Parse(txtFRDGrowth.Text)
        End If
        If txtFRDBalance.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDBalance.Text)
        End If
        If txtFRDProtecter.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDProtecter.Text)
        End If
        If txtFRDPreserver.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDPreserver.Text)
        End If

        ' Checks run in this order: nothing entered (focus goes to the first box), a total other
        ' than 100 (40 + 50 reports 90%), then the product-specific cap. The first failing check
        ' shows its message and returns False.
        If dblFunds = 0 Then
            MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
            txtFRDGrowth.Focus()
            Return False
        ElseIf dblFunds <> 100 Then
            MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf StrProductName = "Health Saver" And txtFRDPreserver.Text <> "" AndAlso Double.Parse(txtFRDPreserver.Text) > 20 Then
            MessageBox.Show("The allocation in the Preserver fund cannot exceed 20%. Please enter correct value", StrProductName, MessageBoxButtons.OK)
            txtFRDPreserver.Focus()
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Same rule over seven boxes: blanks count as 0, an empty total focuses the first box, and any
    ''' total other than 100 is rejected.
    ''' </summary>
    Public Function ValidateFunds7(ByVal txtFRDGrowth As TextBox, ByVal txtFRDBalance As TextBox, ByVal txtFRDProtecter As TextBox, ByVal txtFRDPreserver As TextBox, ByVal txtFRDMultiplier As TextBox, ByVal txtFRDRICH As TextBox, ByVal txtFRDFlexiBal As TextBox, ByVal StrProductName As String) As Boolean
        Dim dblFunds As Double
        If txtFRDGrowth.Text <> "" Then
            dblFunds = Double.Parse(txtFRDGrowth.Text)
        End If
        If txtFRDBalance.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDBalance.Text)
        End If
        If txtFRDProtecter.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDProtecter.Text)
        End If
        If txtFRDPreserver.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDPreserver.Text)
        End If
        If txtFRDMultiplier.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDMultiplier.Text)
        End If
        If txtFRDRICH.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDRICH.Text)
        End If
        If txtFRDFlexiBal.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDFlexiBal.Text)
        End If
        If dblFunds = 0 Then
            MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
            txtFRDGrowth.Focus()
            Return False
        ElseIf dblFunds <> 100 Then
            MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same rule over eight boxes; the first parameter is added last, but the total is the same. An
    ''' empty total focuses the second parameter's box.
    ''' </summary>
    Public Function ValidateFunds8(ByVal txtFRDMaximiser As TextBox, ByVal txtFRDGrowth As TextBox, ByVal txtFRDBalance As TextBox, ByVal txtFRDProtecter As TextBox, ByVal txtFRDPreserver As TextBox, ByVal txtFRDMultiplier As TextBox, ByVal txtFRDRICH As TextBox, ByVal txtFRDFlexiBal As TextBox, ByVal StrProductName As String) As Boolean
        Dim dblFunds As Double
        If txtFRDGrowth.Text <> "" Then
            dblFunds = Double.Parse(txtFRDGrowth.Text)
        End If
        If txtFRDBalance.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDBalance.Text)
        End If
        If txtFRDProtecter.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDProtecter.Text)
        End If
        If txtFRDPreserver.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDPreserver.Text)
        End If
        If txtFRDMultiplier.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDMultiplier.Text)
        End If
        If txtFRDRICH.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDRICH.Text)
        End If
        If txtFRDFlexiBal.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDFlexiBal.Text)
        End If
        If txtFRDMaximiser.Text <> "" Then
            dblFunds = dblFunds + Double.Parse(txtFRDMaximiser.Text)
        End If
        If dblFunds = 0 Then
            MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
            txtFRDGrowth.Focus()
            Return False
        ElseIf dblFunds <> 100 Then
            MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            Return True
        End If
    End Function

    Public Function ValidateFunds6(ByVal Opportunity As TextBox, ByVal MultiCapGrowth As TextBox, ByVal Bluechip As TextBox, ByVal Multicapbal As TextBox, ByVal Income As TextBox, ByVal MoneyMarket As TextBox, ByVal StrProductName As String, ByVal Strategy As Int16) As Boolean
        Dim dblFunds As Double
        ' Only Strategy 1 is checked. Any other strategy returns True without reading the boxes.
        If Strategy = 1 Then
            If Opportunity.Text <> "" Then
                dblFunds = Double.Parse(Opportunity.Text)
            End If
            If MultiCapGrowth.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MultiCapGrowth.Text)
            End If
            If Bluechip.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Bluechip.Text)
            End If
            If Multicapbal.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Multicapbal.Text)
            End If
            If Income.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Income.Text)
            End If
            If MoneyMarket.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MoneyMarket.Text)
            End If

            If dblFunds = 0 Then
                MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                Opportunity.Focus()
                Return False
            ElseIf dblFunds <> 100 Then
                MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If

        Else
            Return True
        End If

    End Function

    Public Function ValidateNewFunds7(ByVal Opportunity As TextBox, ByVal MultiCapGrowth As TextBox, ByVal Bluechip As TextBox, ByVal Multicapbal As TextBox, ByVal Income As TextBox, ByVal MoneyMarket As TextBox, ByVal DynamicPE As TextBox, ByVal StrProductName As String, ByVal Strategy As Int16) As Boolean
        Dim dblFunds As Double
        ' Strategy 1 adds DynamicPE to the six boxes of ValidateFunds6 and requires the seven to
        ' total 100.
        If Strategy = 1 Then
            If Opportunity.Text <> "" Then
                dblFunds = Double.Parse(Opportunity.Text)
            End If
            If MultiCapGrowth.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MultiCapGrowth.Text)
            End If
            If Bluechip.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Bluechip.Text)
            End If
            If Multicapbal.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Multicapbal.Text)
            End If
            If Income.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Income.Text)
            End If
            If MoneyMarket.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MoneyMarket.Text)
            End If

            If DynamicPE.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(DynamicPE.Text)
            End If

            If dblFunds = 0 Then
                MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                Opportunity.Focus()
                Return False
            ElseIf dblFunds <> 100 Then
                MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If

        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' The same seven-box check as ValidateNewFunds7, with the same Strategy gate.
    ''' </summary>
    Public Function ValidateNewFunds12(ByVal Opportunity As TextBox, ByVal MultiCapGrowth As TextBox, ByVal Bluechip As TextBox, ByVal Multicapbal As TextBox, ByVal Income As TextBox, ByVal MoneyMarket As TextBox, ByVal DynamicPE As TextBox, ByVal StrProductName As String, ByVal Strategy As Int16) As Boolean
        Dim dblFunds As Double
        If Strategy = 1 Then
            If Opportunity.Text <> "" Then
                dblFunds = Double.Parse(Opportunity.Text)
            End If
            If MultiCapGrowth.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MultiCapGrowth.Text)
            End If
            If Bluechip.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Bluechip.Text)
            End If
            If Multicapbal.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Multicapbal.Text)
            End If
            If Income.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Income.Text)
            End If
            If MoneyMarket.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MoneyMarket.Text)
            End If

            If DynamicPE.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(DynamicPE.Text)
            End If

            If dblFunds = 0 Then
                MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                Opportunity.Focus()
                Return False
            ElseIf dblFunds <> 100 Then
                MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If

        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks a first-year allocation over twelve boxes and, when either RGF box is used, a
    ''' separate second-year allocation over seven boxes. Strategy other than 1 returns True without
    ''' checking or touching any box.
    ''' </summary>
    Public Function ValidateNewFunds13(ByVal Opportunity As TextBox, ByVal MultiCapGrowth As TextBox, ByVal Bluechip As TextBox, ByVal Multicapbal As TextBox, ByVal Income As TextBox, ByVal MoneyMarket As TextBox, ByVal DynamicPE As TextBox, ByVal NAVA As TextBox, ByVal NAVB As TextBox, ByVal NAVC As TextBox, ByVal RGF5 As TextBox, ByVal RGF10 As TextBox, ByVal StrProductName As String, ByVal Strategy As Int16, ByVal Opportunity2 As TextBox, ByVal MultiCapGrowth2 As TextBox, ByVal Bluechip2 As TextBox, ByVal Multicapbal2 As TextBox, ByVal Income2 As TextBox, ByVal MoneyMarket2 As TextBox, ByVal DynamicPE2 As TextBox) As Boolean
        Dim dblFunds As Double
        Dim NoOfFunds As Double
        Dim RGFPercentSum As Double
        Dim RGFPercentSum2 As Double
        Dim RGFPercentSum5We As Double
        Dim RGFPercentSum10We As Double
        If Strategy = 1 Then
            ' Blank boxes are written back as "0" on the form itself, so after a call every
            ' first-year box shows a number.
            If Opportunity.Text = "" Then
                Opportunity.Text = 0
            End If
            If MultiCapGrowth.Text = "" Then
                MultiCapGrowth.Text = 0
            End If
            If Bluechip.Text = "" Then
                Bluechip.Text = 0
            End If
            If Multicapbal.Text = "" Then
                Multicapbal.Text = 0
            End If
            If Income.Text = "" Then
                Income.Text = 0
            End If
            If MoneyMarket.Text = "" Then
                MoneyMarket.Text = 0
            End If
            If DynamicPE.Text = "" Then
                DynamicPE.Text = 0
            End If
            If NAVA.Text = "" Then
                NAVA.Text = 0
            End If
            If NAVB.Text = "" Then
                NAVB.Text = 0
            End If
            If NAVC.Text = "" Then
                NAVC.Text = 0
            End If
            If RGF5.Text = "" Then
                RGF5.Text = 0
            End If
            If RGF10.Text = "" Then
                RGF10.Text = 0
            End If
            If Opportunity.Text <> "" Then
                dblFunds = Double.Parse(Opportunity.Text)
            End If
            If MultiCapGrowth.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MultiCapGrowth.Text)
            End If
            If Bluechip.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Bluechip.Text)
            End If
            If Multicapbal.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Multicapbal.Text)
            End If
            If Income.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Income.Text)
            End If
            If MoneyMarket.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MoneyMarket.Text)
            End If

            If DynamicPE.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(DynamicPE.Text)
            End If
            If NAVA.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(NAVA.Text)
            End If

            If NAVB.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(NAVB.Text)
            End If
            If NAVC.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(NAVC.Text)
            End If
            If RGF5.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(RGF5.Text)
            End If
            If RGF10.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(RGF10.Text)
            End If


            ' Counts boxes holding a non-zero value. The Text <> 0 tests compare text with a
            ' number through late-bound conversion, so non-numeric text throws here too.
            If Opportunity.Text <> "" And Opportunity.Text <> 0 Then
                NoOfFunds = 1
            End If
            If MultiCapGrowth.Text <> "" And MultiCapGrowth.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Bluechip.Text <> "" And Bluechip.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Multicapbal.Text <> "" And Multicapbal.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Income.Text <> "" And Income.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If MoneyMarket.Text <> "" And MoneyMarket.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If DynamicPE.Text <> "" And DynamicPE.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If NAVA.Text <> "" And NAVA.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            If NAVB.Text <> "" And NAVB.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If NAVC.Text <> "" And NAVC.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If RGF5.Text <> "" And RGF5.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If RGF10.Text <> "" And RGF10.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            RGFPercentSum = 0
            RGFPercentSum2 = 0
            ' Second-year boxes are filled and summed only when either RGF box is non-zero.
            ' Otherwise both sums stay 0 and the RGF checks below pass.
            If (RGF5.Text <> "" And RGF5.Text <> 0) Or (RGF10.Text <> "" And RGF10.Text <> 0) Then
                If Opportunity2.Text = "" Then
                    Opportunity2.Text = 0
                End If
                If MultiCapGrowth2.Text = "" Then
                    MultiCapGrowth2.Text = 0
                End If
                If Bluechip2.Text = "" Then
                    Bluechip2.Text = 0
                End If
                If Multicapbal2.Text = "" Then
                    Multicapbal2.Text = 0
                End If
                If Income2.Text = "" Then
                    Income2.Text = 0
                End If
                If MoneyMarket2.Text = "" Then
                    MoneyMarket2.Text = 0
                End If
                If DynamicPE2.Text = "" Then
                    DynamicPE2.Text = 0
                End If
                If Opportunity2.Text <> "" Then
                    RGFPercentSum2 = Double.Parse(Opportunity2.Text)
                End If
                If MultiCapGrowth2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MultiCapGrowth2.Text)
                End If
                If Bluechip2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Bluechip2.Text)
                End If
                If Multicapbal2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Multicapbal2.Text)
                End If
                If Income2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Income2.Text)
                End If
                If MoneyMarket2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MoneyMarket2.Text)
                End If
                If DynamicPE2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(DynamicPE2.Text)
                End If
                RGFPercentSum5We = Double.Parse(RGF5.Text)
                RGFPercentSum10We = Double.Parse(RGF10.Text)
                RGFPercentSum = RGFPercentSum5We + RGFPercentSum10We
            End If

            ' 60 in one box and 40 in an RGF box pass the total and count checks, but then the
            ' second-year boxes must also add to 100. More than eight non-zero first-year boxes
            ' fail even when the total is 100.
            If dblFunds = 0 Then
                MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                Opportunity.Focus()
                Return False
            ElseIf dblFunds <> 100 Then
                MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf NoOfFunds > 8 Then
                MessageBox.Show("Allowed to choose only 8 Funds", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf (RGFPercentSum <> 0 And RGFPercentSum2 <> 100) Then
                MessageBox.Show("Sum of fund for second year must be equal to 100% ", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf RGFPercentSum > 0 And RGFPercentSum2 = 0 Then
                MessageBox.Show("Please enter values for funds in Second Year Allocation for RGF ", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If

        Else
            Return True
        End If


    End Function

    ''' <summary>
    ''' Same checks as ValidateNewFunds13 with a Maximizer box added to both years, so up to
    ''' thirteen first-year boxes are summed and counted.
    ''' </summary>
    Public Function ValidateNewFunds15(ByVal Opportunity As TextBox, ByVal MultiCapGrowth As TextBox, ByVal Bluechip As TextBox, ByVal Multicapbal As TextBox, ByVal Income As TextBox, ByVal MoneyMarket As TextBox, ByVal DynamicPE As TextBox, ByVal NAVA As TextBox, ByVal NAVB As TextBox, ByVal NAVC As TextBox, ByVal RGF5 As TextBox, ByVal RGF10 As TextBox, ByVal MaximizerV As TextBox, ByVal StrProductName As String, ByVal Strategy As Int16, ByVal Opportunity2 As TextBox, ByVal MultiCapGrowth2 As TextBox, ByVal Bluechip2 As TextBox, ByVal Multicapbal2 As TextBox, ByVal Income2 As TextBox, ByVal MoneyMarket2 As TextBox, ByVal DynamicPE2 As TextBox, ByVal MaximizerV2 As TextBox) As Boolean
        Dim dblFunds As Double
        Dim NoOfFunds As Double
        Dim RGFPercentSum As Double
        Dim RGFPercentSum2 As Double
        Dim RGFPercentSum5We As Double
        Dim RGFPercentSum10We As Double
        If Strategy = 1 Then
            If Opportunity.Text = "" Then
                Opportunity.Text = 0
            End If
            If MultiCapGrowth.Text = "" Then
                MultiCapGrowth.Text = 0
            End If
            If Bluechip.Text = "" Then
                Bluechip.Text = 0
            End If
            If Multicapbal.Text = "" Then
                Multicapbal.Text = 0
            End If
            If Income.Text = "" Then
                Income.Text = 0
            End If
            If MoneyMarket.Text = "" Then
                MoneyMarket.Text = 0
            End If
            If DynamicPE.Text = "" Then
                DynamicPE.Text = 0
            End If
            If NAVA.Text = "" Then
                NAVA.Text = 0
            End If
            If NAVB.Text = "" Then
                NAVB.Text = 0
            End If
            If NAVC.Text = "" Then
                NAVC.Text = 0
            End If
            If RGF5.Text = "" Then
                RGF5.Text = 0
            End If
            If RGF10.Text = "" Then
                RGF10.Text = 0
            End If
            If MaximizerV.Text = "" Then
                MaximizerV.Text = 0
            End If
            If Opportunity.Text <> "" Then
                dblFunds = Double.Parse(Opportunity.Text)
            End If
            If MultiCapGrowth.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MultiCapGrowth.Text)
            End If
            If Bluechip.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Bluechip.Text)
            End If
            If Multicapbal.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Multicapbal.Text)
            End If
            If Income.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Income.Text)
            End If
            If MoneyMarket.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MoneyMarket.Text)
            End If

            If DynamicPE.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(DynamicPE.Text)
            End If
            If NAVA.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(NAVA.Text)
            End If

            If NAVB.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(NAVB.Text)
            End If
            If NAVC.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(NAVC.Text)
            End If
            If RGF5.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(RGF5.Text)
            End If
            If RGF10.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(RGF10.Text)
            End If

            If MaximizerV.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MaximizerV.Text)
            End If


            If Opportunity.Text <> "" And Opportunity.Text <> 0 Then
                NoOfFunds = 1
            End If
            If MultiCapGrowth.Text <> "" And MultiCapGrowth.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Bluechip.Text <> "" And Bluechip.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Multicapbal.Text <> "" And Multicapbal.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Income.Text <> "" And Income.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If MoneyMarket.Text <> "" And MoneyMarket.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If DynamicPE.Text <> "" And DynamicPE.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If NAVA.Text <> "" And NAVA.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            If NAVB.Text <> "" And NAVB.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If NAVC.Text <> "" And NAVC.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If RGF5.Text <> "" And RGF5.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If RGF10.Text <> "" And RGF10.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            If MaximizerV.Text <> "" And MaximizerV.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            RGFPercentSum = 0
            RGFPercentSum2 = 0
            If (RGF5.Text <> "" And RGF5.Text <> 0) Or (RGF10.Text <> "" And RGF10.Text <> 0) Then
                If Opportunity2.Text = "" Then
                    Opportunity2.Text = 0
                End If
                If MultiCapGrowth2.Text = "" Then
                    MultiCapGrowth2.Text = 0
                End If
                If Bluechip2.Text = "" Then
                    Bluechip2.Text = 0
                End If
                If Multicapbal2.Text = "" Then
                    Multicapbal2.Text = 0
                End If
                If Income2.Text = "" Then
                    Income2.Text = 0
                End If
                If MoneyMarket2.Text = "" Then
                    MoneyMarket2.Text = 0
                End If
                If DynamicPE2.Text = "" Then
                    DynamicPE2.Text = 0
                End If
                If MaximizerV2.Text = "" Then
                    MaximizerV2.Text = 0
                End If
                If Opportunity2.Text <> "" Then
                    RGFPercentSum2 = Double.Parse(Opportunity2.Text)
                End If
                If MultiCapGrowth2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MultiCapGrowth2.Text)
                End If
                If Bluechip2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Bluechip2.Text)
                End If
                If Multicapbal2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Multicapbal2.Text)
                End If
                If Income2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Income2.Text)
                End If
                If MoneyMarket2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MoneyMarket2.Text)
                End If
                If DynamicPE2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(DynamicPE2.Text)
                End If
                If MaximizerV2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MaximizerV2.Text)
                End If

                RGFPercentSum5We = Double.Parse(RGF5.Text)
                RGFPercentSum10We = Double.Parse(RGF10.Text)
                RGFPercentSum = RGFPercentSum5We + RGFPercentSum10We
            End If

            If dblFunds = 0 Then
                MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                Opportunity.Focus()
                Return False
            ElseIf dblFunds <> 100 Then
                MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf NoOfFunds > 8 Then
                MessageBox.Show("Allowed to choose only 8 Funds", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf (RGFPercentSum <> 0 And RGFPercentSum2 <> 100) Then
                MessageBox.Show("Sum of fund for second year must be equal to 100% ", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf RGFPercentSum > 0 And RGFPercentSum2 = 0 Then
                MessageBox.Show("Please enter values for funds in Second Year Allocation for RGF ", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If

        Else
            Return True
        End If


    End Function


    ''' <summary>
    ''' Same checks as ValidateNewFunds15 without the three NAV boxes: ten first-year boxes and
    ''' eight second-year boxes.
    ''' </summary>
    Public Function ValidateNewFunds16(ByVal Opportunity As TextBox, ByVal MultiCapGrowth As TextBox, ByVal Bluechip As TextBox, ByVal Multicapbal As TextBox, ByVal Income As TextBox, ByVal MoneyMarket As TextBox, ByVal DynamicPE As TextBox, ByVal RGF5 As TextBox, ByVal RGF10 As TextBox, ByVal MaximizerV As TextBox, ByVal StrProductName As String, ByVal Strategy As Int16, ByVal Opportunity2 As TextBox, ByVal MultiCapGrowth2 As TextBox, ByVal Bluechip2 As TextBox, ByVal Multicapbal2 As TextBox, ByVal Income2 As TextBox, ByVal MoneyMarket2 As TextBox, ByVal DynamicPE2 As TextBox, ByVal MaximizerV2 As TextBox) As Boolean
        Dim dblFunds As Double
        Dim NoOfFunds As Double
        Dim RGFPercentSum As Double
        Dim RGFPercentSum2 As Double
        Dim RGFPercentSum5We As Double
        Dim RGFPercentSum10We As Double
        If Strategy = 1 Then
            If Opportunity.Text = "" Then
                Opportunity.Text = 0
            End If
            If MultiCapGrowth.Text = "" Then
                MultiCapGrowth.Text = 0
            End If
            If Bluechip.Text = "" Then
                Bluechip.Text = 0
            End If
            If Multicapbal.Text = "" Then
                Multicapbal.Text = 0
            End If
            If Income.Text = "" Then
                Income.Text = 0
            End If
            If MoneyMarket.Text = "" Then
                MoneyMarket.Text = 0
            End If
            If DynamicPE.Text = "" Then
                DynamicPE.Text = 0
            End If
            If RGF5.Text = "" Then
                RGF5.Text = 0
            End If
            If RGF10.Text = "" Then
                RGF10.Text = 0
            End If
            If MaximizerV.Text = "" Then
                MaximizerV.Text = 0
            End If
            If Opportunity.Text <> "" Then
                dblFunds = Double.Parse(Opportunity.Text)
            End If
            If MultiCapGrowth.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MultiCapGrowth.Text)
            End If
            If Bluechip.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Bluechip.Text)
            End If
            If Multicapbal.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Multicapbal.Text)
            End If
            If Income.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(Income.Text)
            End If
            If MoneyMarket.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MoneyMarket.Text)
            End If

            If DynamicPE.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(DynamicPE.Text)
            End If

            If RGF5.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(RGF5.Text)
            End If
            If RGF10.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(RGF10.Text)
            End If

            If MaximizerV.Text <> "" Then
                dblFunds = dblFunds + Double.Parse(MaximizerV.Text)
            End If


            If Opportunity.Text <> "" And Opportunity.Text <> 0 Then
                NoOfFunds = 1
            End If
            If MultiCapGrowth.Text <> "" And MultiCapGrowth.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Bluechip.Text <> "" And Bluechip.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Multicapbal.Text <> "" And Multicapbal.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If Income.Text <> "" And Income.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If MoneyMarket.Text <> "" And MoneyMarket.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If DynamicPE.Text <> "" And DynamicPE.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            If RGF5.Text <> "" And RGF5.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If
            If RGF10.Text <> "" And RGF10.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            If MaximizerV.Text <> "" And MaximizerV.Text <> 0 Then
                NoOfFunds = NoOfFunds + 1
            End If

            RGFPercentSum = 0
            RGFPercentSum2 = 0
            If (RGF5.Text <> "" And RGF5.Text <> 0) Or (RGF10.Text <> "" And RGF10.Text <> 0) Then
                If Opportunity2.Text = "" Then
                    Opportunity2.Text = 0
                End If
                If MultiCapGrowth2.Text = "" Then
                    MultiCapGrowth2.Text = 0
                End If
                If Bluechip2.Text = "" Then
                    Bluechip2.Text = 0
                End If
                If Multicapbal2.Text = "" Then
                    Multicapbal2.Text = 0
                End If
                If Income2.Text = "" Then
                    Income2.Text = 0
                End If
                If MoneyMarket2.Text = "" Then
                    MoneyMarket2.Text = 0
                End If
                If DynamicPE2.Text = "" Then
                    DynamicPE2.Text = 0
                End If
                If MaximizerV2.Text = "" Then
                    MaximizerV2.Text = 0
                End If
                If Opportunity2.Text <> "" Then
                    RGFPercentSum2 = Double.Parse(Opportunity2.Text)
                End If
                If MultiCapGrowth2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MultiCapGrowth2.Text)
                End If
                If Bluechip2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Bluechip2.Text)
                End If
                If Multicapbal2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Multicapbal2.Text)
                End If
                If Income2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(Income2.Text)
                End If
                If MoneyMarket2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MoneyMarket2.Text)
                End If
                If DynamicPE2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(DynamicPE2.Text)
                End If
                If MaximizerV2.Text <> "" Then
                    RGFPercentSum2 = RGFPercentSum2 + Double.Parse(MaximizerV2.Text)
                End If

                RGFPercentSum5We = Double.Parse(RGF5.Text)
                RGFPercentSum10We = Double.Parse(RGF10.Text)
                RGFPercentSum = RGFPercentSum5We + RGFPercentSum10We
            End If

            If dblFunds = 0 Then
                MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                Opportunity.Focus()
                Return False
            ElseIf dblFunds <> 100 Then
                MessageBox.Show("Your fund allocation is adding up to " & dblFunds & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf NoOfFunds > 8 Then
                MessageBox.Show("Allowed to choose only 8 Funds", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf (RGFPercentSum <> 0 And RGFPercentSum2 <> 100) Then
                MessageBox.Show("Sum of fund for second year must be equal to 100% ", StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf RGFPercentSum > 0 And RGFPercentSum2 = 0 Then
                MessageBox.Show("Please enter values for funds in Second Year Allocation for RGF ", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If

        Else
            Return True
        End If

    End Function


    Public Function RGFFMC_FV(ByVal RGF As FMCorFV, ByVal Yr As Byte, ByVal PrevRGFFV As Double, ByVal PrevFixedFV As Double, ByVal AAI As Double, ByVal PolAD As Double, ByVal OtherCgs As Double, ByVal iScenario As Scenario) As Double
        Dim RGFFV As Double
        Dim RGFFMCFV As Double
        Dim Tmp As Double
        Dim UseRGFFacror As Double
        ' Growth rate by scenario: 6 percent for Six_Percent and 10 percent otherwise.
        If iScenario = Scenario.Six_Percent Then
            Tmp = 1.06
        Else
            Tmp = 1.1
        End If
        ' FMC returns RGFFacor's share of the grown value and FV the rest, so the two calls for
        ' the same year add up to the grown value.
        If RGF = FMCorFV.FMC Then
            UseRGFFacror = RGFFacor
        Else
            UseRGFFacror = 1 - RGFFacor
        End If

        ' Years outside 1 to 5 leave RGFFV at 0, so the function returns 0 for them.
        Select Case Yr
            Case 1
                ' Year 1 starts from nothing: the year's AAI less PolAD and OtherCgs, so 10000 -
                ' 500 - 100 = 9400.
                RGFFV = 0 + AAI - PolAD - OtherCgs
            Case 2, 3, 4, 5
                ' Later years take this year's charges in proportion to the RGF share of last
                ' year's total. With PrevRGFFV 9796, PrevFixedFV 0, AAI 0 and 600 of charges, the
                ' value drops to 9196. A zero denominator gives NaN or infinity, not an error.
                RGFFV = PrevRGFFV - (PolAD + OtherCgs) * PrevRGFFV / (PrevFixedFV + PrevRGFFV + AAI)

        End Select

        ' Growth, then split: 9400 × 1.06 = 9964. FMC returns 9964 × 0.016854 ≈ 167.93, and FV
        ' returns ≈ 9796.07.
        Return (RGFFV * Tmp * UseRGFFacror)
    End Function

    Public Function FIXED_FMC_FV(ByVal Fixed As FMCorFV, ByVal FixedFacor As Double, ByVal Yr As Byte, ByVal PrevRGFFV As Double, ByVal PrevFixedFV As Double, ByVal AAI As Double, ByVal PolAD As Double, ByVal OtherCgs As Double, ByVal iScenario As Scenario, Optional ByVal WithDrawlAmt As Double = 0) As Double
        Dim RGFFV As Double
        Dim RGFFMCFV As Double
        Dim Tmp As Double
        Dim UseRGFFacror As Double
        If iScenario = Scenario.Six_Percent Then
            Tmp = 1.06
        Else
            Tmp = 1.1
        End If
        If Fixed = FMCorFV.FMC Then
            UseRGFFacror = FixedFacor
        Else
            UseRGFFacror = 1 - FixedFacor
        End If

        ' The fixed part holds nothing in year 1, so the result is 0 then, and also for any year
        ' outside 1 to 5.
        Select Case Yr
            Case 1
                RGFFV = 0
            Case 2, 3, 4, 5
                ' From year 2, the year's AAI joins last year's fixed value, less any withdrawal
                ' and the fixed share of charges. PrevFixed 0, AAI 10000, PrevRGF 9796 and 600 of
                ' charges give 10000 - 600 × 10000 / 19796 ≈ 9696.9 before growth and the
                ' FixedFacor split.
                RGFFV = AAI + PrevFixedFV - WithDrawlAmt - (PolAD + OtherCgs) * (PrevFixedFV + AAI) / (PrevFixedFV + PrevRGFFV + AAI)

        End Select

        Return (RGFFV * Tmp * UseRGFFacror)
    End Function

    Public Function RGFFV_Last(ByVal htRGF As Hashtable, ByVal iScenario As Scenario) As Double
        Dim Tmp As Double
        If iScenario = Scenario.Six_Percent Then
            Tmp = 1.06
        Else
            Tmp = 1.1
        End If
        ' MinLvl is the year-5 RGF fund value as RGFFMC_FV would give it for FV: the year-4 RGF
        ' value less its share of year-5 charges, grown and multiplied by 1 - RGFFacor.
        Dim MinLvl As Double = (htRGF("RGFFV4") - (htRGF("Polad5") + htRGF("Other5")) * htRGF("RGFFV4") / (htRGF("RGFFV4") + htRGF("FixedFV4") + htRGF("AAI5"))) * (Tmp * (1 - RGFFacor))
        Dim Tmp1 As Double = htRGF("AAI1") - htRGF("Polad1") - htRGF("Other1")
        Dim Tmp2 As Double = ((htRGF("Polad2") + htRGF("Other2")) * htRGF("RGFFV1")) / (htRGF("RGFFV1") + htRGF("FixedFV1") + htRGF("AAI2"))
        Dim Tmp3 As Double = ((htRGF("Polad3") + htRGF("Other3")) * htRGF("RGFFV2")) / (htRGF("RGFFV2") + htRGF("FixedFV2") + htRGF("AAI3"))
        Dim Tmp4 As Double = ((htRGF("Polad4") + htRGF("Other4")) * htRGF("RGFFV3")) / (htRGF("RGFFV3") + htRGF("FixedFV3") + htRGF("AAI4"))
        Dim Tmp5 As Double = ((htRGF("Polad5") + htRGF("Other5")) * htRGF("RGFFV4")) / (htRGF("RGFFV4") + htRGF("FixedFV4") + htRGF("AAI5"))
        ' The guaranteed amount is the year-1 net amount less the RGF share of charges in years 2
        ' to 5. Each share is taken on the previous year's RGF value, and every key read here must
        ' be present in htRGF.
        Dim RGFFVlast As Double = Tmp1 - Tmp2 - Tmp3 - Tmp4 - Tmp5
        RGFFVlast = RGFFVlast * GuaranteedReturnFactor
        ' The result is the larger of that amount times GuaranteedReturnFactor and MinLvl. A net
        ' 9400 with no later charges gives 9400 × 1.37 = 12878 unless the grown fund value is
        ' higher.
        RGFFVlast = Math.Max(MinLvl, RGFFVlast)
        Return RGFFVlast
    End Function
#Region "Channel "
    ''' <summary>
    ''' Only "Agency" and "OBTERO" fill the list; any other channel leaves it empty.
    ''' </summary>
    Protected Sub PopulateSalesChannel(ByRef DD As ComboBox, ByVal ChannelName As String)
        DD.Items.Clear()
        If ChannelName = "Agency" Then
            DD.Items.Add("Proprietary")
            DD.Items.Add("Agency")
            DD.Items.Add("CA and Brokers")
        ElseIf ChannelName = "OBTERO" Then
            DD.Items.Add("OBTERO Bank")
            DD.Items.Add("Bluechip")
            DD.Items.Add("OBTERO Securities")
        End If
    End Sub
#End Region

    Public Function NSAPCharges(ByVal _ModalPremium As Double, ByVal _Age As Short) As Double
        ' Charges 15 percent of the modal premium up to age 40 and 25 percent above: 10000 gives
        ' 1500 at age 40 and 2500 at age 41.
        If _Age <= 40 Then
            Return _ModalPremium * 0.15
        Else
            Return _ModalPremium * 0.25
        End If
    End Function

    Overloads Shared Sub WriteDebugString(ByVal log As String)
        Dim sLogPath As String
        Dim diLog As DirectoryInfo
        Dim swLog As StreamWriter
        Dim sTempString As New StringBuilder

        sTempString.Append(log)
        sTempString.Append(Environment.NewLine)

        ' Appends the text plus a newline to DebugLog.txt in the working folder, creating the
        ' folder first when it is missing. Each call opens and closes the file.
        sLogPath = dbUtility.getWorkingFolderPath
        diLog = New DirectoryInfo(sLogPath)
        If Not diLog.Exists Then
            diLog.Create()
        End If

        diLog = Nothing
        ' An empty file is created and its handle closed before the appending writer opens it, so
        ' the two never hold the file at once.
        If Not File.Exists(sLogPath & "DebugLog.txt") Then
            File.Create(sLogPath & "DebugLog.txt").Close()
        End If
        swLog = New StreamWriter(sLogPath & "DebugLog.txt", True)
        swLog.Write(sTempString.ToString())
        swLog.Close()
    End Sub

    Public Function ExcelRound(ByVal dblAmount As Double) As Integer
        Dim intValue As Integer
        Dim dblDifference As Double

        ' Half-up rounding on top of Math.Round's default half-to-even: 0.5 rounds to 0 and then
        ' becomes 1, 2.5 gives 3, and 1.5 already gives 2.
        intValue = System.Math.Round(dblAmount)
        dblDifference = dblAmount - intValue

        If dblDifference >= 0.5 Then
            intValue = intValue + 1
        End If


        Return intValue

    End Function

    Public Function ExcelRoundCADV(ByVal dblAmount As Double) As Integer
        Dim intValue As Integer


        ' Rounds up to the next whole number: 2.1 and 2.5 both round to 2, lie above it and give
        ' 3; 2.7 gives 3 directly; -2.7 rounds to -3 and becomes -2.
        intValue = System.Math.Round(dblAmount)


        If dblAmount > intValue Then
            intValue = intValue + 1
        End If
        Return intValue

    End Function

    ' Introduce geters and setters for the below file specific properties

    Public Property AppNo()
        Get
            Return Me.strAppNo
        End Get
        Set(ByVal Value)
            Me.strAppNo = CStr(Value)
        End Set
    End Property
    Public Property ICareIIAAppNo()
        Get
            Return Me.strICareIIAAppNo
        End Get
        Set(ByVal Value)
            Me.strICareIIAAppNo = CStr(Value)
        End Set
    End Property
    ''' <summary>
    ''' Like AppNo and the other application properties below, a plain store with a CStr or CBool
    ''' conversion and no refresh hooks.
    ''' </summary>
    Public Property AddressPhotoProof()
        Get
            Return Me.strAddressPhotoProof
        End Get
        Set(ByVal Value)
            Me.strAddressPhotoProof = CStr(Value)
        End Set
    End Property
    Public Property IdentityProof()
        Get
            Return Me.strIdentityProof
        End Get
        Set(ByVal Value)
            Me.strIdentityProof = CStr(Value)
        End Set
    End Property
    Public Property IncomeProof()
        Get
            Return Me.strIncomeProof
        End Get
        Set(ByVal Value)
            Me.strIncomeProof = CStr(Value)
        End Set
    End Property
    Public Property PayModeFPD()
        Get
            Return Me.strPayModeFPD
        End Get
        Set(ByVal Value)
            Me.strPayModeFPD = CStr(Value)
        End Set
    End Property
    Public Property TotalFPD()
        Get
            ' Read as text by the products (compared with "" and parsed), so it is handed out as text.
            Return CStr(Me.dblTotalFPD)
        End Get
        Set(ByVal Value)
            ' Empty text stores 0. Any other value goes through implicit conversion to Double,
            ' which throws on non-numeric text. The getter hands the number back as text, so 1500
            ' reads as "1500".
            If Value.ToString = "" Then
                Me.dblTotalFPD = 0
            Else
                Me.dblTotalFPD = Value
            End If
        End Set
    End Property
    Public Property MicrCode()
        Get
            Return Me.strMicrCode
        End Get
        Set(ByVal Value)
            Me.strMicrCode = CStr(Value)
        End Set
    End Property
    Public Property PinCode()
        Get
            Return Me.strPinCode
        End Get
        Set(ByVal Value)
            Me.strPinCode = CStr(Value)
        End Set
    End Property
    Public Property IsForm60()
        Get
            Return Me.blnIsForm60
        End Get
        Set(ByVal Value)
            Me.blnIsForm60 = CBool(Value)
        End Set
    End Property
    Public Property IsPanDeclarationNRI()
        Get
            Return Me.blnIsPanDeclarationNRI
        End Get
        Set(ByVal Value)
            Me.blnIsPanDeclarationNRI = CBool(Value)
        End Set
    End Property
    Public Property IsPan()
        Get
            Return Me.blnIsPan
        End Get
        Set(ByVal Value)
            Me.blnIsPan = CBool(Value)
        End Set
    End Property


    Public Shared Function RoundOFF2(ByVal dNumber As Double) As Integer
        Dim intNumber As Integer
        Dim dDiff As Double

        ' Same steps as RoundOFF, but the extra step needs a difference strictly above 0.5.
        ' Math.Round leaves at most 0.5, so the result matches its half-to-even value: 2.5 gives 2
        ' where RoundOFF gives 3.
        intNumber = CInt(System.Math.Round(dNumber, 0))

        dDiff = dNumber - intNumber

        If dDiff > 0.5 Then
            intNumber = intNumber + 1
        End If


        Return (intNumber)
    End Function

#Region "Service Tax round 48"
    Public Shared Function GetServiceTax(ByVal dblBasePremium As Double, Optional ByVal isApplicable As Boolean = False) As Double
        Try
            ' isApplicable True forces 14 percent; otherwise serviceTaxRate_Term, also 14 with the
            ' default switch, applies, so 10000 gives 1400 either way under the defaults. A
            ' failure returns the default 0.
            If (isApplicable = True) Then
                GetServiceTax = 14 / 100 * dblBasePremium
            Else
                GetServiceTax = serviceTaxRate_Term / 100 * dblBasePremium
            End If
        Catch ex As Exception

        End Try


    End Function

    Public Shared Function GetServiceTax_Trad(ByVal dblBasePremium As Double) As Double
        Try
            ' 3.5 percent under the default switch: 10000 gives 350. A failure returns the default
            ' 0.
            GetServiceTax_Trad = serviceTaxRate_Trad / 100 * dblBasePremium
        Catch ex As Exception


        End Try


    End Function

    Public Shared Function GetServiceTax_Trad_Year2(ByVal dblBasePremium As Double) As Double
        Try
            ' 1.75 percent under the default switch: 10000 gives 175. A failure returns the
            ' default 0.
            GetServiceTax_Trad_Year2 = serviceTaxRate_Trad_Year2 / 100 * dblBasePremium
        Catch ex As Exception


        End Try


    End Function

    Public Shared Function GetEducationCess(ByVal dblBasePremium As Double, Optional ByVal isApplicable As Boolean = False) As Double
        Try
            ' Old formula: the rounded term tax times 3 percent, so 10000 gives round(1400) × 0.03
            ' = 42. With isSwachhBharat True the cess is swachhBharatTaxRate percent of the base
            ' instead.
            If isSwachhBharat = False Then
                GetEducationCess = System.Math.Round(serviceTaxRate_Term / 100 * dblBasePremium) * 0.03
            Else
                GetEducationCess = swachhBharatTaxRate / 100 * dblBasePremium
            End If

        Catch ex As Exception

        End Try
    End Function

    Public Shared Function GetEducationCess_Trad(ByVal dblBasePremium As Double) As Double
        Try
            ' Old formula: 3 percent of 3 percent, 0.0009 of the base, so 10000 gives 9.
            If isSwachhBharat = False Then
                GetEducationCess_Trad = 0.03 * dblBasePremium * 0.03
            Else
                GetEducationCess_Trad = swachhBharatTaxRate / 100 * dblBasePremium
            End If

        Catch ex As Exception

        End Try
    End Function

    Public Shared Function GetEducationCess_Trad_Year2(ByVal dblBasePremium As Double) As Double
        Try
            ' Old formula: 1.5 percent times 3 percent, 0.00045 of the base, so 10000 gives 4.5.
            If isSwachhBharat = False Then
                GetEducationCess_Trad_Year2 = 0.015 * dblBasePremium * 0.03
            Else
                GetEducationCess_Trad_Year2 = swachhBharatTaxRate / 100 * dblBasePremium
            End If

        Catch ex As Exception

        End Try


    End Function
#End Region

    Public Property IsNomPropAppointee()
        Get
            Return Me.blnIsNomPropAppointee
        End Get
        Set(ByVal Value)
            Me.blnIsNomPropAppointee = CBool(Value)
        End Set
    End Property

#Region "Ready Reckoner Status"
    Public Property IsSignedBI()
        Get
            Return Me.blnIsSignedBI
        End Get
        Set(ByVal Value)
            Me.blnIsSignedBI = CBool(Value)
        End Set
    End Property


    Public Property IsHtWtSubmitted()
        Get
            Return Me.blnIsHtWtSubmitted
        End Get
        Set(ByVal Value)
            Me.blnIsHtWtSubmitted = CBool(Value)
        End Set
    End Property
#End Region

#Region "iCareII"

    Public Shared Function getIcareIIData(ByVal ebiInput As TradInputParameter) As TraditionalOutputParameters
        Dim objEbiOutput As New TraditionalOutputParameters
        Dim objiCareII As New iCareII
        Dim intYear As Integer
        Dim dblPremium As Double
        Dim dblDeathBenefit As Double
        Dim frequencyDesc As String
        dblDeathBenefit = ebiInput.DeathBenefit
        frequencyDesc = ebiInput.PremiumPaymentFrequencyDesc
        ' Passes the input's channel, term, rider sum assured, frequency, pay type, gender, death
        ' benefit, staff flag and age to getPremium together with objEbiOutput. That output object
        ' is what the function returns, and the premium value is kept only in a local.
        dblPremium = objiCareII.getPremium(ebiInput, ebiInput.salesChannel, ebiInput.Term, ebiInput.ADBRSumAssured, ebiInput.PremiumPaymentFrequencyDesc, ebiInput.PayType, ebiInput.Gender, dblDeathBenefit, ebiInput.IsStaff, ebiInput.Age, objEbiOutput)
        getIcareIIData = objEbiOutput
    End Function

    ''' <summary>
    ''' Builds the illustration with two macro runs. Frequency and taxes are derived here, the
    ''' year-by-year figures are copied from the runs with arguments 4 and 8 into EBIOutputArr, and
    ''' the summary takes each run's last year. EBIOutputArr must arrive with at least Term
    ''' elements, as it is filled by index and never resized. Any exception is swallowed and Nothing
    ''' is returned.
    ''' </summary>
    Public Shared Function GenerateEBI_SS(ByVal EbiInput As TradInputParameter, ByRef EBIOutputArr() As TraditionalOutputParameters) As TraditionalOutputParameters


        Dim EbiOutput As New TraditionalOutputParameters

        Dim intPremiumPayingTerm, intPremiumDiscontinuaceYear As Integer
        Dim intKeptInForce, intTotalInForce, intBonus As Integer
        Dim dblSurrenderValue As Double
        Dim dblYield As Double
        Dim intInterestRate As Integer
        Dim intNoOfPremiumsPaid As Integer
        Dim strProductstatusDesc As String
        Dim dblOtherCGs As Double
        Dim intNoOfPrem As Integer
        Dim dblPremFund As Double
        Dim intPPT As Integer
        Dim intPremFreq As Short
        Dim dblModalPrem As Double
        Dim intYear As Integer
        Dim intSurrenderYear As Integer
        Dim dblAnnualPrem As Double
        Dim dblTotalPrem As Double
        Dim dblServiceTax As Double
        Dim dblEduCess As Double
        Dim dblLoanAvail As Double
        Dim i As Integer
        Dim dblLoanInt As Double
        Dim dblLoanPrincipal As Double
        Dim dblBalLoanAmt As Double
        Dim dblFLA As Double
        Dim dblAnnualInsurancePrem As Double
        Dim intAge As Integer
        Dim intCount As Integer
        Dim dblTotalMaturityAmt As Double
        Dim blnInsAdequate As Boolean
        Dim dblGAR As Double
        Dim intVesting As Integer
        Dim dblFreePartialWithApp9 As Double
        Dim intAGEAD As Integer
        Dim dblSSBAmt As Double
        Dim BosanType As String
        Dim dblDthBftGAR As Double
        Dim dblDthBftNonGAR As Double
        Dim dblPremFromTotMatB As Double
        Dim dblSSGBtr As Double
        Dim dblGAC As Double
        Dim dblNAC As Double
        Dim dblTAV1 As Double
        Dim dblTAV2 As Double
        Dim intNMADBR As Integer
        Dim dblFullPUAROnDth As Double
        Dim dblFullPUAROnMat As Double
        Dim dblTotalPUAR As Double
        Dim dblPAC As Double
        Dim intBonusI_H As Integer
        Dim dblDthBftGAR_PW As Double
        Dim dblSurrValGAR_PW As Double
        Dim dblTotalMaturityAmtGAR_PW As Double
        Dim dblTotalMaturityAmtGAR_NPW As Double
        Dim dblBiFurcationFactor As Double
        Dim dblPersonalAccidentBenefit As Double
        Dim dblGuranteedReturnOnPrmBEFTax As Double
        Dim dblOtherAppCGsorWf As Double
        'code for asset based charges
        Dim dblSSBrate, dblSSBrateabv As Double
        Dim dblAY1ABC, dblAY2ABC As Double

        Dim SSGBtr As Double
        Dim Prem58YS, Prem812YS, Pr22, Pr245, Pr45, Pr557, Pr58 As Double
        Dim LA, LB, PS5, PS58 As Double

        Dim dblGCScene1 As Double

        Dim dblADB As Double
        Dim dblADBAl As Double
        Dim dblADBAl2 As Double
        Dim EbiinputACR As Double
        BosanType = ""
        dblADB = 0
        dblADBAl = 0

        'EBi Generation Code
        Dim dblPersonalAccidentBenefitPerThousand As Double


        dblYield = 0
        intSurrenderYear = 0
        intNoOfPremiumsPaid = 0
        dblPremFund = 0
        intYear = 0
        intPremFreq = 1
        dblModalPrem = 0
        dblSurrenderValue = 0
        strProductstatusDesc = ""
        intPremiumPayingTerm = 0
        intCount = 0
        Dim dblYearValues(EbiInput.Term) As Double
        dblTotalPrem = 0
        dblGuranteedReturnOnPrmBEFTax = 0
        dblOtherAppCGsorWf = 0
        Dim dblVestingPercentage As Double = 0.0
        Dim dblAddition As Double
        SSGBtr = 0.034
        Prem58YS = 0
        Prem812YS = 0
        Pr22 = 0.2758
        Pr245 = 0.3257

        Try
            strProductstatusDesc = "SavingSuraksha"

            intSurrenderYear = 0
            intNoOfPremiumsPaid = 70
            intNoOfPrem = 18
            intPremiumDiscontinuaceYear = 80

            'Calculation of GAR
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper()
                ' Frequency text maps to instalments per year, and unknown text counts as yearly:
                ' "HALF YEARLY" gives 2, both monthly groups give 12, and "QUARTERLY" falls to
                ' Case Else and gives 1.
                Case "ANNUAL", "YEARLY"
                    intPremFreq = 1
                    dblPremFund = 0.0
                Case "HALF-YEARLY", "HALF YEARLY"
                    intPremFreq = 2
                    dblPremFund = 0.025
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                    intPremFreq = 12
                    dblPremFund = 0.045
                Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD", "MONTHLY"
                    intPremFreq = 12
                    dblPremFund = 0.045
                Case Else
                    intPremFreq = 1
                    dblPremFund = 0.0
            End Select
            EbiInput.PremiumPaymentFrequency = intPremFreq
            EbiInput.premiumFrequency = intPremFreq
            ' The annual premium is the rounded instalment times the frequency: 5000 half-yearly
            ' gives 10000, and 999.5 monthly rounds to 1000 before giving 12000.
            EbiOutput.AnnualPremium = RoundOFF(EbiInput.ModalPremium) * intPremFreq
            ' DeathBenefit on the input is overwritten as annual premium times SAOption, so 10000
            ' × 10 = 100000.
            EbiInput.DeathBenefit = EbiOutput.AnnualPremium * EbiInput.SAOption

            If EbiInput.Age < 45 Then
                intPPT = 1
            Else
                intPPT = 2
            End If

            ' Without tax, all four tax fields are zero. Otherwise, under the defaults, the
            ' first-year tax is 3.5 percent and the later-year tax 1.75 percent of one instalment:
            ' 5000 gives 175, and 87.5 is rounded to 88.
            If EbiInput.ServiceTaxNotApplicable Then
                EbiOutput.ServiceTax = 0
                EbiOutput.ServiceTax_US = 0
                EbiOutput.EducationCess = 0
                EbiOutput.EducationCess_US = 0
            Else
                EbiOutput.ServiceTax_US = RoundOFF(GetServiceTax_Trad_Year2(EbiInput.ModalPremium))
                EbiOutput.ServiceTax = RoundOFF(GetServiceTax_Trad(EbiInput.ModalPremium))
                EbiOutput.EducationCess = RoundOFF(GetEducationCess_Trad(EbiInput.ModalPremium))
                ' The later-year cess is taken on ServiceTax_US, while the first-year cess is
                ' taken on ModalPremium. With isSwachhBharat True and the default rate, both are
                ' 0.
                EbiOutput.EducationCess_US = RoundOFF(GetEducationCess_Trad_Year2(EbiOutput.ServiceTax_US))
            End If

            ' Monthly plans collect two instalments up front unless the description names a credit
            ' card, which collects one. Modal 1000 with tax 35 and no cess gives 2070 for ECS and
            ' 1035 for credit card; other frequencies collect one instalment.
            If intPremFreq = 12 Then
                Dim mncc As Boolean = (EbiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CC" Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper().Contains("CC") Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper.Contains("CREDIT"))
                If (mncc) Then
                    EbiOutput.TotalFirstPremium = 1.0 * (EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess)
                Else
                    EbiOutput.TotalFirstPremium = 2.0 * (EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess)
                End If
            Else
                EbiOutput.TotalFirstPremium = EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess
            End If

            ' TotalPremium is one instalment with first-year taxes, and TotalPremium_US is one
            ' instalment with later-year taxes, whichever monthly method is named.
            If (EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("monthly") And (EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("ecs") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("direct") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("debit") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("dd"))) Then
                EbiOutput.TotalPremium_US = EbiOutput.ServiceTax_US + EbiInput.ModalPremium + EbiOutput.EducationCess_US
                EbiOutput.TotalPremium = EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess
            Else
                EbiOutput.TotalPremium_US = EbiOutput.ServiceTax_US + EbiInput.ModalPremium + EbiOutput.EducationCess_US
                EbiOutput.TotalPremium = EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess
            End If

            If EbiInput.ServiceTaxNotApplicable Then
                EbiOutput.AnnualPremiumWithTax = RoundOFF(EbiOutput.AnnualPremium)
            Else
                ' The annual premium plus rounded 3 percent and rounded 0.09 percent add-ons:
                ' 10000 gives 10000 + 300 + 9 = 10309.
                EbiOutput.AnnualPremiumWithTax = RoundOFF(EbiOutput.AnnualPremium) + RoundOFF(EbiOutput.AnnualPremium * 0.03) + RoundOFF(EbiOutput.AnnualPremium * 0.03 * 0.03)
            End If

            dblPersonalAccidentBenefit = 0
            Dim ebiOutput8 As TraditionalOutputParameters()
            Dim ebiOutput4 As TraditionalOutputParameters()
            ReDim ebiOutput8(0 To EbiInput.Term - 1)
            ReDim ebiOutput4(0 To EbiInput.Term - 1)
            Dim objMacro As New macro
            ' Two macro runs, with arguments 8 and 4, supply every per-year figure. Both returned
            ' arrays must hold at least Term rows, because the loop reads index Term - 1.
            ebiOutput8 = objMacro.getMacroCalculation_SS(8, EbiInput)
            ebiOutput4 = objMacro.getMacroCalculation_SS(4, EbiInput)

            For i = 1 To EbiInput.Term
                EBIOutputArr(i - 1) = New TraditionalOutputParameters

                EBIOutputArr(i - 1).Year = i
                EBIOutputArr(i - 1).Age = EbiInput.Age + i - 1

                ' dblTotalPrem adds the rounded annual premium only for years within
                ' PremiumPaymentTerm. The row's AnnualPremium is then replaced by the run-4 value.
                If (i <= EbiInput.PremiumPaymentTerm) Then
                    EBIOutputArr(i - 1).AnnualPremium = RoundOFF(EbiOutput.AnnualPremium)
                End If
                dblTotalPrem += EBIOutputArr(i - 1).AnnualPremium

                ' Run 4 feeds the Scene1, Yield1 and DeathBenefit6 columns and the first surrender
                ' and loan columns; run 8 feeds Scene2, Yield2, DeathBenefit10 and the second
                ' columns.
                EBIOutputArr(i - 1).AnnualPremium = ebiOutput4(i - 1).AnnualPremium
                EBIOutputArr(i - 1).EstimatedAccumulatedBonusScene1 = ebiOutput4(i - 1).EstimatedAccumulatedBonusScene1
                EBIOutputArr(i - 1).EstimatedAccumulatedBonusScene2 = ebiOutput8(i - 1).EstimatedAccumulatedBonusScene1
                EBIOutputArr(i - 1).Yield1 = ebiOutput4(i - 1).GuaranteeAddition
                EBIOutputArr(i - 1).Yield2 = ebiOutput8(i - 1).GuaranteeAddition

                EBIOutputArr(i - 1).GuaranteedSurrenderValue1 = ebiOutput4(i - 1).GuaranteedSurrenderValue1
                EBIOutputArr(i - 1).DeathBenefit6 = ebiOutput4(i - 1).DeathBenefit
                EBIOutputArr(i - 1).DeathBenefit10 = ebiOutput8(i - 1).DeathBenefit
                EBIOutputArr(i - 1).NonGuaranteedSurrenderValue1 = ebiOutput4(i - 1).NonGuaranteedSurrenderValue1
                EBIOutputArr(i - 1).NonGuaranteedSurrenderValue2 = ebiOutput8(i - 1).NonGuaranteedSurrenderValue1


                EBIOutputArr(i - 1).EstimatedLoanAvailable1 = ebiOutput4(i - 1).EstLoanAvailable
                EBIOutputArr(i - 1).EstimatedLoanAvailable2 = ebiOutput8(i - 1).EstLoanAvailable


            Next i
            ' After the loop i is Term + 1, so i - 2 is Term - 1, the last year. With Term 10 the
            ' summary reads index 9 of each run.
            EbiOutput.GuaranteeMaturityBanefit = RoundOFF(ebiOutput4(i - 2).GuaranteeMaturityBanefit)

            EbiOutput.EstimatedAccumulatedBonusScene1 = RoundOFF(ebiOutput4(i - 2).EstimatedAccumulatedBonusScene1)
            EbiOutput.EstimatedAccumulatedBonusScene2 = RoundOFF(ebiOutput8(i - 2).EstimatedAccumulatedBonusScene1)
            EbiOutput.EstimatedTerminalBonus1 = RoundOFF(ebiOutput4(i - 2).EstimatedTerminalBonus1)
            EbiOutput.EstimatedTerminalBonus2 = RoundOFF(ebiOutput8(i - 2).EstimatedTerminalBonus1)
            EbiOutput.Yield1 = RoundOFF(ebiOutput4(i - 2).GuaranteeAddition)

            EbiOutput.Yield2 = RoundOFF(ebiOutput8(i - 2).GuaranteeAddition)
            EbiOutput.deathBenefit_Scene1 = RoundOFF(ebiOutput4(i - 2).DeathBenefit)

            EbiOutput.deathBenefit_Scene2 = RoundOFF(ebiOutput8(i - 2).DeathBenefit)
            ' This second assignment wins, so the summary maturity benefit is the run-8 figure
            ' rather than the run-4 one set above.
            EbiOutput.GuaranteeMaturityBanefit = RoundOFF(ebiOutput8(i - 2).GuaranteeMaturityBanefit)


            EbiOutput.TotalMaturityBenefitscene1 = RoundOFF(ebiOutput4(i - 2).EstimatedTotalVestingAmtScene1)
            EbiOutput.TotalMaturityBenefitscene2 = RoundOFF(ebiOutput8(i - 2).EstimatedTotalVestingAmtScene1)
            ' The result is assigned only here, so any exception above makes the function return
            ' Nothing and leaves EBIOutputArr partly filled.
            GenerateEBI_SS = EbiOutput
        Catch ex As Exception

        End Try

    End Function

    Public Shared Function GenerateEBI_CA(ByVal EbiInput As TradInputParameter, ByRef EBIOutputArr() As TraditionalOutputParameters) As TraditionalOutputParameters
        Dim EbiOutput As New TraditionalOutputParameters


        ' Variable Declarations Start
        Dim intPremiumPayingTerm, intPremiumDiscontinuaceYear As Integer
        Dim intKeptInForce, intTotalInForce, intBonus As Integer
        Dim dblSurrenderValue As Double
        Dim dblYield As Double
        Dim intInterestRate As Integer
        Dim intNoOfPremiumsPaid As Integer
        Dim strProductstatusDesc As String
        Dim dblOtherCGs As Double
        Dim intNoOfPrem As Integer
        Dim dblPremFund As Double
        Dim intPPT As Integer
        Dim intPremFreq As Short
        Dim dblModalPrem As Double
        Dim intYear As Integer
        Dim intSurrenderYear As Integer
        Dim dblAnnualPrem As Double
        Dim dblTotalPrem As Double
        Dim dblServiceTax As Double
        Dim dblEduCess As Double
        Dim dblLoanAvail As Double
        Dim i As Integer
        Dim dblLoanInt As Double
        Dim dblLoanPrincipal As Double
        Dim dblBalLoanAmt As Double
        Dim dblFLA As Double
        Dim dblAnnualInsurancePrem As Double
        Dim intAge As Integer
        Dim intCount As Integer
        Dim dblTotalMaturityAmt As Double
        Dim blnInsAdequate As Boolean
        Dim dblGAR As Double
        Dim intVesting As Integer
        Dim dblFreePartialWithApp9 As Double
        Dim intAGEAD As Integer
        Dim dblSSBAmt As Double
        Dim BosanType As String
        Dim dblDthBftGAR As Double
        Dim dblDthBftNonGAR As Double
        Dim dblPremFromTotMatB As Double
        Dim dblSSGBtr As Double
        Dim dblGAC As Double
        Dim dblNAC As Double
        Dim dblTAV1 As Double
        Dim dblTAV2 As Double
        Dim intNMADBR As Integer
        Dim dblFullPUAROnDth As Double
        Dim dblFullPUAROnMat As Double
        Dim dblTotalPUAR As Double
        Dim dblPAC As Double
        Dim intBonusI_H As Integer
        Dim dblDthBftGAR_PW As Double
        Dim dblSurrValGAR_PW As Double
        Dim dblTotalMaturityAmtGAR_PW As Double
        Dim dblTotalMaturityAmtGAR_NPW As Double
        Dim dblBiFurcationFactor As Double
        Dim dblPersonalAccidentBenefit As Double
        Dim dblGuranteedReturnOnPrmBEFTax As Double
        Dim dblOtherAppCGsorWf As Double
        'code for asset based charges
        Dim dblSSBrate, dblSSBrateabv As Double
        Dim dblAY1ABC, dblAY2ABC As Double

        Dim SSGBtr As Double
        Dim Prem58YS, Prem812YS, Pr22, Pr245, Pr45, Pr557, Pr58 As Double
        Dim LA, LB, PS5, PS58 As Double

        Dim dblGCScene1 As Double

        Dim dblADB As Double
        Dim dblADBAl As Double
        Dim dblADBAl2 As Double
        Dim EbiinputACR As Double
        Dim objBoundary As New BoundaryCondition
        ' Variable Declarations End


        'EBi Generation Code
        Dim dblPersonalAccidentBenefitPerThousand As Double


        Dim intLoan28 As Integer
        dblYield = 0
        intSurrenderYear = 0
        intNoOfPremiumsPaid = 0
        dblPremFund = 0
        intYear = 0
        intPremFreq = 1
        dblModalPrem = 0
        dblSurrenderValue = 0
        strProductstatusDesc = ""
        intPremiumPayingTerm = 0
        intCount = 0
        Dim dblYearValues(EbiInput.Term) As Double

        dblTotalPrem = 0
        dblGuranteedReturnOnPrmBEFTax = 0
        dblOtherAppCGsorWf = 0
        Dim dblVestingPercentage As Double = 0.0
        Dim dblAddition As Double
        SSGBtr = 0.034
        Prem58YS = 0
        Prem812YS = 0
        Pr22 = 0.2758
        Pr245 = 0.3257
        Try

            'Calculation of GAR
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper()
                Case "ANNUAL", "YEARLY"
                    intPremFreq = 1
                    dblPremFund = 0.0
                Case "HALF-YEARLY", "HALF YEARLY"
                    intPremFreq = 2
                    dblPremFund = 0.025
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC", "MONTHLY"
                    intPremFreq = 12
                    dblPremFund = 0.045
                Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                    intPremFreq = 12
                    dblPremFund = 0.045
                Case Else
                    intPremFreq = 1
                    dblPremFund = 0.0
            End Select

            ' Only PremiumPaymentFrequency is set here, and a bare MONTHLY description falls in
            ' the cash and cheque group. Both monthly groups still give 12.
            EbiInput.PremiumPaymentFrequency = intPremFreq
            EbiOutput.AnnualPremium = RoundOFF(EbiInput.ModalPremium) * intPremFreq
            EbiInput.DeathBenefit = EbiOutput.AnnualPremium * EbiInput.SAOption

            If EbiInput.Age < 45 Then
                intPPT = 1
            Else
                intPPT = 2
            End If

            ' Tax not applicable zeroes only the two service-tax fields here, not the cess fields.
            If EbiInput.ServiceTaxNotApplicable Then
                EbiOutput.ServiceTax = 0
                EbiOutput.ServiceTax_US = 0
            Else
                EbiOutput.ServiceTax_US = RoundOFF(GetServiceTax_Trad_Year2(EbiInput.ModalPremium))
                EbiOutput.ServiceTax = RoundOFF(GetServiceTax_Trad(EbiInput.ModalPremium))
            End If

            ' Cess is computed whatever ServiceTaxNotApplicable says, so a tax-exempt case still
            ' carries any non-zero cess rate.
            EbiOutput.EducationCess = RoundOFF(GetEducationCess_Trad(EbiInput.ModalPremium))


            ' A credit-card monthly plan collects one instalment up front; ECS and every other
            ' monthly method collect two.
            If intPremFreq = 12 Then
                If (EbiInput.PremiumPaymentFrequencyDesc.ToUpper().Contains("CC") Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper().Contains("CREDIT")) Then

                    EbiOutput.TotalFirstPremium = 1.0 * (EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess)
                ElseIf (EbiInput.PremiumPaymentFrequencyDesc.ToUpper().Contains("ECS")) Then
                    EbiOutput.TotalFirstPremium = 2.0 * (EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess)
                Else
                    EbiOutput.TotalFirstPremium = 2.0 * (EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess)
                End If
            Else
                EbiOutput.TotalFirstPremium = EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess
            End If

            EbiOutput.EducationCess_US = RoundOFF(GetEducationCess_Trad_Year2(EbiInput.ModalPremium))
            ' For monthly ECS, direct debit or DD descriptions, TotalPremium is doubled to two
            ' instalments with first-year taxes while TotalPremium_US stays one instalment with
            ' later-year taxes. Modal 1000 with tax 35 and cess 0 gives 2070 and 1000 + 18 = 1018.
            If (EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("monthly") And (EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("ecs") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("direct") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("debit") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("dd"))) Then
                EbiOutput.TotalPremium = (EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess) * 2.0
                EbiOutput.TotalPremium_US = EbiOutput.ServiceTax_US + EbiInput.ModalPremium + EbiOutput.EducationCess_US
            Else
                EbiOutput.TotalPremium = EbiOutput.ServiceTax + EbiInput.ModalPremium + EbiOutput.EducationCess
                EbiOutput.TotalPremium_US = EbiOutput.ServiceTax_US + EbiInput.ModalPremium + EbiOutput.EducationCess_US
            End If

            If EbiInput.ServiceTaxNotApplicable Then
                EbiOutput.AnnualPremiumWithTax = RoundOFF(EbiOutput.AnnualPremium)
            Else
                EbiOutput.AnnualPremiumWithTax = RoundOFF(EbiOutput.AnnualPremium) + RoundOFF(EbiOutput.AnnualPremium * 0.03) + RoundOFF(EbiOutput.AnnualPremium * 0.03 * 0.03)
            End If

            Dim objCashAdvantage As New CashAdvantage
            Dim sceneOneInterestRate As Double
            Dim sceneTwoInterestRate As Double
            Dim getTotalMatVal As Double
            Dim totalLoanAvailable1 As Double
            Dim totalGCYear As Double
            ' The ByRef EBIOutputArr is replaced by the array GenerateEBI_Cash returns, so the
            ' caller's variable now refers to that array. Element Term - 1 is read below, so it
            ' must hold at least Term rows.
            EBIOutputArr = objCashAdvantage.GenerateEBI_Cash(EbiInput, sceneOneInterestRate, sceneTwoInterestRate, getTotalMatVal, totalLoanAvailable1, totalGCYear)


            EbiOutput.TotalGuaranteeCashBanefit = RoundOFF(totalGCYear)
            EbiOutput.totalGCYearly_Scene1 = RoundOFF(totalLoanAvailable1)
            EbiOutput.GuaranteeMaturityBanefit = RoundOFF(getTotalMatVal)
            EbiOutput.EstimatedAccumulatedBonusScene1 = RoundOFF(sceneOneInterestRate)
            EbiOutput.EstimatedAccumulatedBonusScene2 = RoundOFF(sceneTwoInterestRate)
            EbiOutput.EstimatedTerminalBonus1 = RoundOFF(EBIOutputArr(EbiInput.Term - 1).EstimatedTerminalBonus1)
            EbiOutput.EstimatedTerminalBonus2 = RoundOFF(EBIOutputArr(EbiInput.Term - 1).EstimatedTerminalBonus2)
            ' Each scenario's total maturity benefit is the guaranteed maturity value plus that
            ' scenario's accumulated bonus and terminal bonus, each rounded.
            EbiOutput.TotalMaturityBenefitscene1 = RoundOFF(EbiOutput.GuaranteeMaturityBanefit) + RoundOFF(EbiOutput.EstimatedAccumulatedBonusScene1) + RoundOFF(EbiOutput.EstimatedTerminalBonus1)
            EbiOutput.TotalMaturityBenefitscene2 = RoundOFF(EbiOutput.GuaranteeMaturityBanefit) + RoundOFF(EbiOutput.EstimatedAccumulatedBonusScene2) + RoundOFF(EbiOutput.EstimatedTerminalBonus2)

            ' A yearly or annual income mode pays 11.5 percent of the total maturity value, and
            ' any other mode pays 1 percent, so 100000 gives 11500 or 1000.
            If EbiInput.ModeOfIncome.ToUpper().Trim = "YEARLY" Or EbiInput.ModeOfIncome.ToUpper().Trim = "ANNUAL" Then
                EbiOutput.GuaranteedCashBenefit = RoundOFF(getTotalMatVal * 0.115)
            Else
                EbiOutput.GuaranteedCashBenefit = RoundOFF(getTotalMatVal * 0.01) ' or 12 monthly Cash Benefit
            End If

            EbiOutput.EstimatedLoanAvailable1 = RoundOFF(totalLoanAvailable1)
            ' The result is assigned only here, so any exception above returns Nothing.
            GenerateEBI_CA = EbiOutput

        Catch ex As Exception

        End Try
    End Function


    Public Shared Function RoundOFF(ByVal dNumber As Double) As Integer
        Dim intNumber As Integer
        Dim dDiff As Double

        ' Half-up rounding on top of Math.Round's half-to-even: 2.5 rounds to 2, differs by 0.5
        ' and becomes 3; 3.5 rounds to 4 with difference -0.5 and stays 4; -2.5 gives -2. CInt
        ' throws beyond the Integer range.
        intNumber = CInt(System.Math.Round(dNumber, 0))
        dDiff = dNumber - intNumber
        If dDiff >= 0.5 Then
            intNumber = intNumber + 1
        End If
        RoundOFF = (intNumber)
    End Function
#End Region

#Region "Immediate Annuity"
    Public Shared Sub SetInputParameterForImmAnuity(ByVal ebiInputMain As TradInputParameter, ByRef ebiInputImmAnuity As TradInputParameter)
        ' The ByRef target is replaced with ebiInputMain.Copy(), so the caller's variable refers
        ' to the copy afterwards.
        ebiInputImmAnuity = ebiInputMain.Copy()
    End Sub

    Public Shared Function GenerateEBI_IA(ByVal EbiInput As TradInputParameter) As TraditionalOutputParameters
        Dim EbiOutput As New TraditionalOutputParameters
        Dim ObjIA As New ImmediateAnnuity
        ' Used for LGWROP but not for LGWROP EBI generation
        Dim intNoOfPrem As Integer
        Dim dblPremFund As Double
        Dim intPremFreq As Short
        Dim dblPersonalAccidentBenefit As Double

        Dim varAnnuity As Double
        intNoOfPrem = 0
        dblPremFund = 0
        intPremFreq = 1
        dblPersonalAccidentBenefit = 0
        Dim tempAnuuityID As String
        Dim tempAnuuityName As String
        varAnnuity = 0

        Try
            Dim objAnnuity As New Annuity
            ' Pension type 2 is sent to the annuity calculation as 4, and the change is made on
            ' EbiInput itself.
            If EbiInput.PensionType = 2 Then
                EbiInput.PensionType = 4
            End If
            ' The annuity comes from DeathBenefit with the frequency, term and pension type, and
            ' only AnnuityAmmount is filled on the output.
            varAnnuity = objAnnuity.calculateAnnuity(EbiInput.DeathBenefit, 0, EbiInput.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, EbiInput.PensionType, 0)
            EbiOutput.AnnuityAmmount = varAnnuity

            ' The result is assigned only after the calculation succeeds, so any exception returns
            ' Nothing.
            GenerateEBI_IA = EbiOutput
        Catch ex As Exception

        End Try


    End Function
#End Region

    Public Function calcDOB(ByVal age As Integer) As String
        Dim dob As Date = Date.Now()
        ' Today minus the age in whole years, formatted month-day-year in the invariant culture. A
        ' February 29 today moves to February 28 in a non-leap target year, as AddYears does, and
        ' a negative age gives a future date.
        Dim calc_DOB As Date = dob.AddYears(-age)

        Dim pattern As String = "MM-dd-yyyy"
        Dim dobstr = calc_DOB.ToString(pattern, CultureInfo.InvariantCulture)

        Return dobstr

    End Function

    Public Function DecimalMultiply(ByVal dNumber1 As Double, ByVal dNumber2 As Double, Optional ByVal dNumber3 As Double = 0) As Double
        ' A third factor of 0 counts as not given, so an explicit 0 yields the two-factor product.
        ' Decimal arithmetic gives 0.1 × 3 as 0.3 where Double gives 0.30000000000000004. Values
        ' beyond Decimal's range throw.
        If dNumber3 = 0 Then
            DecimalMultiply = Decimal.Multiply(dNumber1, dNumber2)
        Else
            DecimalMultiply = Decimal.Multiply(Decimal.Multiply(dNumber1, dNumber2), dNumber3)
        End If
    End Function

    Public Function getPPFrequency(ByVal ppFreq As String) As Double
        Try
            Dim ppFreqint As Int32

            ' HALF is tested first, so "HALF-YEARLY" gives 2 before the YEARLY test can match it.
            If ppFreq.ToUpper.Contains("HALF") Then
                ppFreqint = 2
            ElseIf ppFreq.ToUpper.Contains("YEARLY") Or ppFreq.ToUpper.Contains("SINGLE") Or ppFreq.ToUpper.Contains("ANNUAL") Then
                ppFreqint = 1
            ElseIf ppFreq.ToUpper.Contains("MONTHLY") And (ppFreq.ToUpper.Contains("DIRECT") Or ppFreq.ToUpper.Contains("ECS") Or ppFreq.ToUpper.Contains("DD")) Then
                ppFreqint = 12
            ElseIf ppFreq.ToUpper.Contains("MONTHLY") And (ppFreq.ToUpper.Contains("CC") Or ppFreq.ToUpper.Contains("CREDIT")) Then
                ppFreqint = 12
            End If

            Return ppFreqint
        Catch ex As Exception
            ' A failure such as a Nothing description is caught and counts as yearly.
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Writes the illustration in dsEBI to a PDF under the program's PDFs folder, one table per
    ''' DataTable with its column names as the header row, and returns the file's path.
    ''' </summary>
    Protected Function CreatePDF(ByVal dsEBI As DataSet, Optional ByVal EbiInput As Object = Nothing) As String
        Return WriteEbiPdf(Me.Name, Me.Name, iTextSharp.text.PageSize.A4.Rotate(), _
            Sub(doc, cellFont)
                For Each tbl As DataTable In dsEBI.Tables
                    ' A table with no columns is skipped, so no zero-column grid is built.
                    ' Otherwise the table name heads its grid.
                    If tbl.Columns.Count = 0 Then Continue For
                    doc.Add(New iTextSharp.text.Paragraph(tbl.TableName))
                    ' ItemArray gives each row's values in column order, which matches the header
                    ' order taken from Columns.
                    doc.Add(PdfGrid(tbl.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName), tbl.Rows.Cast(Of DataRow).Select(Function(row) row.ItemArray), cellFont))
                Next
            End Sub)
    End Function

    ''' <summary>
    ''' Writes PDFs/&lt;fileStem&gt;_EBI_&lt;time&gt;.pdf under the program folder: the line "Benefit Illustration -
    ''' title", then what body adds (given the document and the 7-point cell font). Returns its path.
    ''' </summary>
    Protected Function WriteEbiPdf(ByVal fileStem As String, ByVal title As String, ByVal pageSize As iTextSharp.text.Rectangle, ByVal body As Action(Of iTextSharp.text.Document, iTextSharp.text.Font)) As String
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PDFs")
        ' CreateDirectory does nothing when the folder already exists, so repeated exports reuse
        ' it.
        Directory.CreateDirectory(folder)
        ' The timestamp has one-second resolution and FileMode.Create truncates, so two exports
        ' with the same stem in the same second leave only the later file.
        Dim pdfPath As String = Path.Combine(folder, fileStem & "_EBI_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".pdf")
        ' Margins are 20 points left and right and 30 top and bottom, in iTextSharp's left, right,
        ' top, bottom order.
        Dim doc As New iTextSharp.text.Document(pageSize, 20, 20, 30, 30)
        Using fs As New FileStream(pdfPath, FileMode.Create)
            ' The writer must be attached before Open, so everything added afterwards is written
            ' to this stream.
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, fs)
            doc.Open()
            Dim cellFont As New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 7)
            doc.Add(New iTextSharp.text.Paragraph("Benefit Illustration - " & title))
            body(doc, cellFont)
            ' Closing the document inside the Using writes the PDF trailer before the stream is
            ' disposed. If body throws, Close is skipped and the file on disk is left incomplete.
            doc.Close()
        End Using
        Return pdfPath
    End Function

    ''' <summary>
    ''' A full-width table: the headers as its first row, then one row per item of rows.
    ''' </summary>
    Protected Shared Function PdfGrid(ByVal headers As IEnumerable(Of String), ByVal rows As IEnumerable(Of IEnumerable), ByVal cellFont As iTextSharp.text.Font) As iTextSharp.text.pdf.PdfPTable
        ' The column count comes from the headers, so the headers sequence is enumerated twice:
        ' once to count and once to add the cells.
        Dim pdfTable As New iTextSharp.text.pdf.PdfPTable(headers.Count())
        pdfTable.WidthPercentage = 100
        For Each header As String In headers
            pdfTable.AddCell(New iTextSharp.text.Phrase(header, cellFont))
        Next
        ' Cells fill row by row across the column count, so each row must yield exactly as many
        ' items as there are headers or later cells shift columns. Convert.ToString turns Nothing
        ' and DBNull into empty text.
        For Each row As IEnumerable In rows
            For Each item As Object In row
                pdfTable.AddCell(New iTextSharp.text.Phrase(Convert.ToString(item), cellFont))
            Next
        Next
        Return pdfTable
    End Function
End Class
