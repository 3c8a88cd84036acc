Option Strict Off
Option Explicit On

Partial Public Class EBIParameters
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''Products Block Contents ''''''''''''''''''''''''''''''''''''''
    'LFPS
    '    LFPS_VolDiscFactor
    'LFTS
    '    LFTS_Init_Chr
    '    LFTS_VolDiscFactor
    'SnIS
    '    SnIS_Init_Chr
    '    SnIS_VolDiscFactor
    '    SnIS_SFC
    'PRLG
    '    PRLG_Min_Term
    '    PRLG_Max_Term
    '    PRLG_Min_RP_Term
    '    PRLG_Min_Age_WOPR
    '    PRLG_Max_Age_WOPR
    '    PRLG_WOPR_Rate_Start_Age
    '    PRLG_Min_Gua_Term
    '    PRLG_No_Pol_Gua
    '    PRLG_Min_age_PA
    '    PRLG_Max_age_PA
    '    PRLG_VolDiscFactor
    '    PRLG_Pol_Admin_Charges
    '    PRLG_SurrenderValue
    'SKUL
    '    SKUL_Min_Term
    '    SKUL_Max_Term
    '    SKUL_Min_Age_WOPR
    '    SKUL_Max_Age_WOPR
    '    SKUL_WOPR_Rate_Start_Age
    '    SKUL_No_Pol_Gua
    '    SKUL_Min_age_PA
    '    SKUL_Max_age_PA
    '    SKUL_VolDiscFactor
    '    SKUL_Pol_Admin_Charges
    'LTSP
    '    LTSP_Min_Term
    '    LTSP_Min_RPTerm
    '    LTSP_No_Gua
    '    LTSP_Min_age_PA
    '    LTSP_Max_age_PA
    '    LTSP_No_Pol_Gua
    '    LTSP_Min_age_PA
    '    LTSP_Max_age_PA
    '    LTSP_Max_age_WOP
    '    LTSP_Min_age_WOP
    '    LTSP_No_Pol_Gua
    '    LTSP_VolDiscFactor
    '    LTSP_Pol_Admin_Charges
    'LLSR
    '    LLSR_Min_Term
    '    LLSR_Max_Term
    '    LLSR_Min_RPTerm
    '    LLSR_Min_Gua_Term
    '    LLSR_Min_age_PA
    '    LLSR_Max_age_PA
    '    LLSR_Min_age_WOP
    '    LLSR_Max_age_WOP
    '    LLSR_WOPR_Start_Age
    '    LLSR_No_Pol_Gua
    '    LLSR_VolDiscFactor
    '    LLSR_Pol_Admin_Charges
    'ISL
    '    ISL_Pol_Admin_Charges
    '    ISL_Init_Conv
    '    ISL_Fixed_Char
    '    ISL_Age
    '    ISL_Term
    'SS
    '    SS_Age_Rel
    '    SS_Age_Dem
    'AN
    '    AN_Age
    '    AN_Term
    '    AN_Term_WOP
    '    AN_DeathBenefit
    'FEL
    '    FEL_MaxApplicantAge
    '    FEL_MinTerm
    '    FEL_MaxTerm
    '    FEL_MinSumAssured
    '    FEL_MinAFMaybranch
    '    FEL_MinCISumAssured
    '    FEL_MinCIPFMaybranch
    '    FEL_MaxCIPFMaybranch
    '    FEL_MinPremium
    '    FEL_MinAdditionalPremium
    '    FEL_MinPremiumModal
    '    FEL_MinAdditionalPremiumModal
    '    FEL_MinWOPRSumAssured
    '    FEL_VolDiscFactor
    '    FEL_CIMinAge
    '    FEL_CIMinTerm
    '    FEL_CIMaxTerm
    '    FEL_MaxCIPFSingle
    '    FEL_ExtendedTerm
    'SnPM
    'SnPR
    '    SnPR_MinTermPrem
    '    SnPR_MaxTermPrem
    '    SnPR_MinTermValu
    '    SnPR_MaxTermValu
    '    SnPR_MinSingPremA
    '    SnPR_MaxSingPremA
    '    SnPR_MinTermPRem
    '    SnPR_MaxTermPRem
    '    SnPR_MinApplicantAge
    '    SnPR_MaxApplicantAge
    '    SnPR_CIMinTerm
    '    SnPR_CIMaxTerm
    '    SnPR_CIMinAnnSumAss
    '    SnPR_CIMaxAnnSumAss
    '    SnPR_CIMinApplicantAge
    '    SnPR_CIMaxApplicantAge
    '    SnPR_MaxFPremCIPBase
    '    SnPR_MaxFApplicantAge
    '    SnPR_MinLiveBirthBenAge
    '    SnPR_MaxLiveBirthBenAge
    '    SnPR_MinCIAdditionBenAge
    '    SnPR_MaxCIAdditionBenAge
    '    SnPR_MinTotalCIPayouts
    '    SnPR_MaxTotalCIPayouts
    '    SnPR_MinCIPayoutB4_RP
    '    SnPR_MinRegularPayout
    '    SnPR_MaxRegularPayout
    '    SnPR_MinAdditionalPremium
    'FS
    '    FS_MinApplicantAge
    '    FS_MaxApplicantAge
    '    FS_MinTerm
    '    FS_MaxTerm
    '    FS_MinPremium
    '    FS_MinAdditionalPremium
    '    FS_MinSumAssured
    'WL
    '    WL_MinApplicantAge
    '    WL_MaxApplicantAge
    '    WL_MinTerm
    '    WL_MaxTerm
    '    WL_MinPremium
    '    WL_MinAdditionalPremium
    '    WL_MinSumAssured
    ''''''''''''''''''''''''''''''''''''''''''''''Binary file RelatedStructures '''''''''''''''''''''''''''''''''''''''
    ' Row labels type of array SSSS means it's single and Column labels are strings
    ' Row labels type of array SSSI means it's single and Column labels are semicolon delimited strings -very similar to SSSS but has to be parsed.
    ' Row labels type of array SNNN means it's single and column labels are numeric.
    ' Row labels type of array IIIS means it's single and both row and column labels are numeric.
    ' Row labels type of array MNNN means it's Multiple and column labels are numeric
    ' Row labels type of array M*NN means it's Multiple and column labels are numeric but there is more than one dimension corresponding to column labels
    ' Row labels type of array MMNN means it's Multiple and column labels are numeric and there is more than one dimension corresponding to Row labels
    ' Row labels type of array MM*N means it's Multiple and column labels are numeric and there is more than one dimension corresponding to Row labels and there is more than one dimension corresponding to column labels
    ' With the change to a Binary file there are these general rules
    ' 1 : The header will allways contain the top row of the table excluding "Table" and last column excluding "End"
    ' 2 : For Sarray, the binary file contains a single value for the parameter search is specified by key - Parameter.
    ' 3 : For Darray, the binary file contains values for row labels then for columns labels then a single Variable which specifies the value of the parameter
    ' 4 : When the Darray has more than 1 row label the search key is a concatenation of these
    ' 5 : In the Darray the column labels have to have a zero column left of left most column label.

    ' Type of the Binary file Structure
    ' SSSS - Header1
    ' SSSI - Header2
    ' SNNN - Header3
    ' IIIS - Header4
    ' MNNN - Header5
    ' M*NN - Header6
    ' MMNN - Header7
    ' MM*N - Header8

    Private Const PT_SINGLELIFEROP As Short = 0 'Single Life Reversionary/Overwriting
    Private Const PT_SINGLELIFENOROP As Short = 1 'Single Life Reversionary/Overwriting
    Private Const PT_JOINTLIFEROP As Short = 2 'Joint Life Reversionary/Overwriting
    Private Const PT_JOINTLIFENOROP As Short = 3 'Joint Life Reversionary/Overwriting
    Private Const PT_SINGLEGUARANTEE5 As Short = 4 'Single Single Guarantee 5
    Private Const PT_SINGLEGUARANTEE10 As Short = 5 'Single Single Guarantee 10
    Private Const PT_SINGLEGUARANTEE15 As Short = 6 'Single Single Guarantee 15
    Private Const PM_YEARLY As Short = 0
    Private Const PM_HALFYEARLY As Short = 1
    Private Const PM_QUARTERLY As Short = 2
    Private Const PM_MONTHLY As Short = 3
    Private Const RP_FIVEYEAR As Short = 0
    Private Const RP_SEVENYEAR As Short = 1
    Private Const P_LIFETIMEPENSION_ZDB As Short = 0
    Private Const P_LIFEINSURANCE As Short = 1
    Private Const P_SMARTKIDS As Short = 2

    Private Const RGFFacor As Double = 0.016545

    ''' <summary>
    ''' Every lookup reads straight from the open file rather than from memory. The handle must stay
    ''' open from Class_Initialize_Renamed until Class_Terminate_Renamed.
    ''' </summary>
    Private intBinaryFile As Short

    ''' <summary>
    ''' One open binary.dat per thread serves every reader made on it: VB file numbers belong to the
    ''' thread that opened them, and most readers are let go without Class_Terminate_Renamed, so a
    ''' file per reader would use up the thread's file numbers. The last reader to terminate closes it.
    ''' </summary>
    <ThreadStatic> Private Shared intSharedFile As Short
    <ThreadStatic> Private Shared intSharedReaders As Integer

    Private FileHead As FILEHEADER
    Private InfoHead() As INFOHEADER

    'We need the binary file
    'We read in the header of the binary file
    'Read in the Info for all arrays.

    Public Sub Class_Initialize_Renamed()
        'Open binary file
        'Read header.
        'Read info header.
        Try
            If intSharedFile = 0 Then
                intBinaryFile = FreeFile()
                ' The folder path is joined to the file name with no separator, so
                ' getWorkingFolderPath must already end with one.
                FileOpen(intBinaryFile, LAProducts.dbUtility.getWorkingFolderPath & "binary.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                intSharedFile = intBinaryFile
            Else
                intBinaryFile = intSharedFile
            End If
            intSharedReaders += 1
            ' The file header is read from the start; FileGet without a position then reads on
            ' from there, so the info headers follow it in the file's own order.
            FileGet(intBinaryFile, FileHead, 1)
            ' The upper bound is intNumArrays - 1, so the array holds exactly intNumArrays
            ' entries. Array-form FileGet reads as many records as the array holds, so this sizing
            ' must come before the read. A count of zero leaves the array empty, and every later
            ' lookup then returns 0.
            ReDim InfoHead(FileHead.intNumArrays - 1)
            FileGet(intBinaryFile, InfoHead)
        Catch ex As Exception
            ' On failure, this handle and the one numbered just below it are closed. The same
            ' number is then reopened. Both branches do the same thing.
            If intBinaryFile = 1 Then
                FileClose(intBinaryFile - 1)
                FileClose(intBinaryFile)
            Else
                FileClose(intBinaryFile - 1)
                FileClose(intBinaryFile)
            End If

            ' A second failure here is not caught, so it propagates out of New. No object is built
            ' without a readable header.
            FileOpen(intBinaryFile, LAProducts.dbUtility.getWorkingFolderPath & "binary.dat", OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(intBinaryFile, FileHead)
            ReDim InfoHead(FileHead.intNumArrays - 1)
            FileGet(intBinaryFile, InfoHead)
        End Try

    End Sub

    Public Sub New()
        MyBase.New()
        ' Construction opens the data file and reads the headers. A failure after the retry in
        ' Class_Initialize_Renamed leaves no usable object.
        Class_Initialize_Renamed()
    End Sub

    Public Function getInitialChargesLTSP(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        ' Bands are: under 20,000 uses row 0, 20,000 to under 50,000 uses row 1, and 50,000 or
        ' more uses row 2. Columns 2, 3 and 4 hold the rates for year 1, year 2 and years 3 to 10.
        ' Any other year is charged 0.
        If dPremiumAmount < 20000 Then
            If iYear = 1 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 0, 2)
            ElseIf iYear = 2 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 0, 3)
            ElseIf iYear > 2 And iYear < 11 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 0, 4)
            End If
            Return 0
        ElseIf dPremiumAmount < 50000 And dPremiumAmount > 19999 Then
            If iYear = 1 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 1, 2)
            ElseIf iYear = 2 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 1, 3)
            ElseIf iYear > 2 And iYear < 11 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 1, 4)
            End If
            Return 0
        Else
            If iYear = 1 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 2, 2)
            ElseIf iYear = 2 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 2, 3)
            ElseIf iYear > 2 And iYear < 11 Then
                Return dPremiumAmount * getValueForDArray("LTSP_PremiumAllocationCharges", 2, 4)
            End If
            Return 0

        End If
    End Function
    Public Function getInitialChargesLLSP(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double

        ' Bands are: under 50,000, 50,000 to under 100,000, 100,000 to under 500,000, and 500,000
        ' or more, using rows 0 to 3. Only year 1 carries an allocation charge, and every other
        ' year returns 0.
        If dPremiumAmount < 50000 Then
            If iYear = 1 Then
                Return dPremiumAmount * getValueForDArray("LLSP_PremiumAllocationCharges", 0, 2)

            End If
            Return 0
        ElseIf dPremiumAmount < 100000 And dPremiumAmount > 49999 Then
            If iYear = 1 Then
                Return dPremiumAmount * getValueForDArray("LLSP_PremiumAllocationCharges", 1, 2)

            End If
            Return 0
        ElseIf dPremiumAmount < 500000 And dPremiumAmount > 99999 Then
            If iYear = 1 Then
                Return dPremiumAmount * getValueForDArray("LLSP_PremiumAllocationCharges", 2, 2)

            End If
            Return 0
        Else
            If iYear = 1 Then
                Return dPremiumAmount * getValueForDArray("LLSP_PremiumAllocationCharges", 3, 2)

            End If
            Return 0
        End If
    End Function

    Public Function getWOPRChargesForLTSP(ByVal dPremiumAmount As Double, ByVal iAge As Short, ByVal iTerm As Short)
        If dPremiumAmount > 1000000 Then dPremiumAmount = 1000000
        ' The same cap and per-1,000-times-10 scaling apply as in the PRLG WOPR charge. However,
        ' this method has no age floor and no age-plus-term cutoff.
        Return getValueByRowColLookup("LTSP_WOPRRates", iAge, iTerm) * dPremiumAmount / 1000 * 10

    End Function
    Public Function getWOPRChargesForPRLG(ByVal dPremiumAmount As Double, ByVal iAge As Short, ByVal iTerm As Short, ByVal iWOPRStart As Short)
        Dim dblOut As Double
        If dPremiumAmount > 1000000 Then dPremiumAmount = 1000000
        ' Ages below the WOPR rate start age are raised to it, so younger lives are charged at the
        ' start-age rate.
        If iAge < getValueForSArray("PRLG_WOPR_Rate_Start_Age", 0) Then iAge = getValueForSArray("PRLG_WOPR_Rate_Start_Age", 0)
        ' This test uses the age after that floor. Once age plus term passes the maximum WOPR age,
        ' the charge is 0 and no table read happens.
        If iAge + iTerm > getValueForSArray("PRLG_Max_Age_WOPR", 0) Then
            dblOut = 0
        Else
            ' The age offset goes in the first index position and the start offset in the second.
            ' A WOPR start below the minimum term is floored at offset 0 on the next line.
            Dim dblColLookup As Double = iAge - getValueForSArray("PRLG_Min_Age_WOPR", 0)
            Dim dblRowLookup As Double = iWOPRStart - getValueForSArray("PRLG_Min_Term", 0)
            If dblRowLookup < 0 Then dblRowLookup = 0
            ' The premium is capped at 1,000,000, and the rate is applied per 1,000 and then
            ' multiplied by 10. For example, a premium of 2,000,000 is capped, and a rate of 0.5
            ' gives 0.5 * 1,000,000 / 1000 * 10 = 5,000.
            dblOut = getValueForDArray("PRLG_WOPR_Rates", dblColLookup, dblRowLookup) * dPremiumAmount / 1000 * 10
        End If
        Return dblOut
    End Function

    Public Function getWOPRChargesForISL(ByVal dWOPR As Double, ByVal iAge As Short, ByVal iGender As Short, ByVal iTerm As Short)
        Dim dblOut As Double = 0
        ' Gender 2 is rated two years younger. Term 10 maps to column 0, so the table must start
        ' at term 10.
        If iGender = 2 And iAge >= 2 Then iAge = iAge - 2
        dblOut = getValueForDArray("ISL_WOPR_Rates", iAge, iTerm - 10) * dWOPR / 1000
        Return dblOut
    End Function

    Public Function getTopUpChargesLTSP(ByVal dTopUpAmt As Double) As Double
        Return dTopUpAmt * getValueForSArray("LTSP_TopUpCharges", 0)
    End Function


    Public Function getMortalityChargesForISL(ByVal dSumAssured As Double, ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dblOut As Double = 0.0#
        ' Under age 7 the charge is 0 and no lookup happens. This means the later gender check
        ' always sees an age of at least 7.
        If iAge < 7 Then
            getMortalityChargesForISL = dblOut
            Exit Function
        End If


        If iGender = 2 And iAge >= 2 Then iAge = iAge - 2
        ' The row is the (possibly set back) age plus 3. For example, gender 2 at age 30 uses age
        ' 28, which is row 31. Negative table values are clipped to 0 below.
        dblOut = getValueForDArray("ISL_MortalityCharges", (iAge) + 3, 1) * dSumAssured / 1000
        If dblOut < 0 Then dblOut = 0
        getMortalityChargesForISL = dblOut

    End Function


    Public Function getMortalityChargesForISCB(ByVal dSumAssured As Double, ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dblOut As Double = 0.0#
        If iAge < 7 Then
            getMortalityChargesForISCB = dblOut
            Exit Function
        End If
        If iGender = 2 And iAge >= 2 Then iAge = iAge - 2
        ' The row offset here is +2, not the +3 used in the ISL mortality table.
        dblOut = getValueForDArray("ISCB_MortalityCharges", (iAge) + 2, 1) * dSumAssured / 1000
        If dblOut < 0 Then dblOut = 0
        getMortalityChargesForISCB = dblOut
    End Function

    'getMortalityChargesForAN returns mortality rates associated with the term assurance piece of Guaranteed protector policy.
    Public Function getMortalityChargesForAN(ByVal dSumAssured As Double, ByVal iAge As Short, ByVal iGender As Short) As Double
        Dim dblOut As Double = 0.0#
        If iGender = 1 Then
            ' The row is age minus 18, so the table starts at age 18. Gender 1 reads column 1, and
            ' any other value reads column 2.
            dblOut = getValueForDArray("AN_MortalityCharges", iAge - 18, 1) * dSumAssured / 1000
        Else
            dblOut = getValueForDArray("AN_MortalityCharges", iAge - 18, 2) * dSumAssured / 1000
        End If
        If dblOut < 0 Then dblOut = 0
        Return dblOut
    End Function

    'getSNPChargesForFEL returns S&P premium as per applicants age and term of the policy
    Public Function getSNPChargesForFEL(ByVal iTerm As Short, ByVal iAge As Short, ByVal iGender As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0.0#
        If iGender = 2 And iAge >= 2 Then iAge = iAge - 2
        ' The term is rebased so that FEL_MinTerm maps to column 1. The age test on the next line
        ' uses the age after the two-year setback, with rows running from age + 1.
        iTerm = iTerm - getValueForSArray("FEL_MinTerm", 0) + 1
        If iAge > 0 And iAge <= 60 Then
            dblOut = getValueForDArray("FEL_PremiumRatesBase", iAge + 1, iTerm)
            If dblOut < 0 Then dblOut = 0
        Else
            dblOut = 0
        End If
        Return dblOut
    End Function

    Public Function getSNPChargesForSnPM(ByVal iTerm As Short, ByVal iAge As Short, ByVal iGender As Short) As Double
        'SnPM have a different computation. The premium is subtracted from the fund and then given as death cover
        'along with return of premium. Effectively at any year in the projection the S&P charge is 
        'Premium if the deduction for S&P does not bring the actual fund value below the death gurantee.
        'Premium required to keep the fund value as equivalent to the death guarantee.
        'Now, for actual computation of the S&P value there is a k factor of 847.5*(Term-10)/60/(age^1.17) which is getting 
        'applied at  various levels in the computation. At this place as a simplification 
        'it has been decided to set S&P to 0, because, in the validty provided 
        'the death guarantee is being provided on the entire term of the plan and not just 60 years. 

        Dim dblOut As Double = 0.0#


        If iGender = 2 And iAge >= 2 Then iAge = iAge - 2
        If iAge > 0 And iAge < 60 Then
            ' Every path returns 0, so the table arguments do not affect the result.
            dblOut = 0
            If dblOut < 0 Then dblOut = 0
        Else
            dblOut = 0
        End If

        Return dblOut
    End Function
    Public Function getSNPChargesForSnPR(ByVal iTerm As Short, ByVal iAge As Short, ByVal iGender As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        If iGender = 2 And iAge >= 2 Then iAge = iAge - 2

        ' Unlike the FEL rebase, there is no +1 here, so the minimum term maps to 0. The age range
        ' on the next line is checked after the gender setback.
        iTerm = iTerm - getValueForSArray("SnPR_MinTermPrem", 0)

        If iAge >= getValueForSArray("SnPR_MinApplicantAge", 0) And iAge <= getValueForSArray("SnPR_MaxApplicantAge", 0) Then
            dblOut = getValueByRowColLookup("SnPR_PremiumFactor", iAge, iTerm)
            If dblOut < 0 Then dblOut = 0
        Else
            dblOut = 0
        End If

        Return dblOut
    End Function


    'getPremiumFactorForFutureSecure returns future secure premium
    Public Function getPremiumFactorForFutureSecure(ByVal iTerm As Short, ByVal iAge As Short, ByVal iGender As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        iTerm = iTerm - getValueForSArray("FS_MinTerm", 0) + 1
        ' Here the age range is checked before the gender setback, and the setback has no lower
        ' guard. A gender 2 applicant at the minimum age is read two rows lower, at row age + 1.
        If iAge >= getValueForSArray("FS_MinApplicantAge", 0) And iAge <= getValueForSArray("FS_MaxApplicantAge", 0) Then
            If iGender = 2 Then iAge = iAge - 2
            dblOut = getValueForDArray("FS_PremiumFactor", iAge + 3, iTerm)
            If dblOut < 0 Then dblOut = 0
        Else
            dblOut = 0
        End If

        Return dblOut
    End Function

    'getPremiumFactorForWholeLife returns Whole Life premium
    Public Function getPremiumFactorForWholeLife(ByVal iTerm As Short, ByVal iAge As Short, ByVal iGender As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        iTerm = iTerm - getValueForSArray("WL_MinTerm", 0) + 1
        ' The age range is checked before the gender setback, as in Future Secure. Rows are the
        ' set-back age plus 3, and columns are term minus WL_MinTerm plus 1.
        If iAge >= getValueForSArray("WL_MinApplicantAge", 0) And iAge <= getValueForSArray("WL_MaxApplicantAge", 0) Then
            If iGender = 2 Then iAge = iAge - 2
            dblOut = getValueForDArray("WL_PremiumFactor", iAge + 3, iTerm)
            If dblOut < 0 Then dblOut = 0
        Else
            dblOut = 0
        End If

        Return dblOut
    End Function


    'getCIRPremiumFactorForFEL returns CIR premium for Flexible Extra Life. When age plus term exceeds 55 the extended term rates apply,
    'otherwise the normal rates apply.
    Public Function getCIRPremiumFactorForFEL(ByVal iTerm As Short, ByVal iExtendedTerm As Short, ByVal iAge As Short, ByVal iGender As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0

        Dim NormalCIRPremiumFactor As Double
        Dim ExtCIRPremiumFactor As Double
        Dim AgeSum As Short

        ' The raw age plus term must be taken before iTerm and iAge are rebased below. Otherwise
        ' the 55 test would compare offsets, not ages. For example, age 30 and term 25 give 55,
        ' which uses the normal rate.
        AgeSum = iAge + iTerm
        iTerm = iTerm - getValueForSArray("FEL_CIMinTerm", 0)
        iAge = iAge - getValueForSArray("FEL_MinApplicantAge", 0)

        If iGender = 1 Then
            ' Both the extended and the normal tables are read whatever AgeSum is. Each table must
            ' therefore hold a cell for every age and term that reaches this method. Gender 1
            ' reads the male tables, and any other value reads the female ones. There is no
            ' two-year setback for gender here.
            ExtCIRPremiumFactor = getValueForDArray("FEL_ExtendedPremiumRatesCIM", iAge + 1, iExtendedTerm + 1)
        Else
            ExtCIRPremiumFactor = getValueForDArray("FEL_ExtendedPremiumRatesCIF", iAge + 1, iExtendedTerm + 1)
        End If

        If iGender = 1 Then
            ' After the rebase, the normal table is indexed at term offset minus 4 and age offset
            ' plus 2. The extended table instead uses iExtendedTerm + 1 and age offset plus 1.
            NormalCIRPremiumFactor = getValueForDArray("FEL_NormalPremiumRatesCIM", iAge + 2, iTerm - 4)
        Else
            NormalCIRPremiumFactor = getValueForDArray("FEL_NormalPremiumRatesCIF", iAge + 2, iTerm - 4)
        End If

        ' The boundary is inclusive: an age plus term of exactly 55 still gets the normal rate.
        If AgeSum <= 55 Then
            dblOut = NormalCIRPremiumFactor
        Else
            dblOut = ExtCIRPremiumFactor
        End If

        Return dblOut
    End Function

    'getCIRPremiumFactorForSnPR returns premium factor for Single and Preminum return critical cover plan
    Public Function getCIRPremiumFactorForSnPR(ByVal iTerm As Short, ByVal iAge As Short, ByVal iGender As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        Dim pFR As Double

        ' The age offset is measured from SnPR_MinApplicantAge, not from a critical illness
        ' minimum age. The term offset gets +1 below, so the minimum CI term maps to column 1.
        iTerm = iTerm - getValueForSArray("SnPR_CIMinTerm", 0)
        iAge = iAge - getValueForSArray("SnPR_MinApplicantAge", 0)

        iTerm = iTerm + 1
        If iGender = 1 Then
            pFR = getValueForDArray("SnPR_CIMalePrem", iAge, iTerm)
        Else
            pFR = getValueForDArray("SnPR_CIFemalePrem", iAge, iTerm)
        End If

        dblOut = pFR

        Return dblOut
    End Function

    'getCIRPremiumFactorForFS returns CIR premium factor for Future Secure based on the respective binary table for premium and sum assured.
    Public Function getCIRPremiumFactorForFS(ByVal BinaryTable As String, ByVal iTerm As Short, ByVal iAge As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        Dim pFR As Double

        pFR = getValueForDArray(BinaryTable, iAge, iTerm)
        dblOut = pFR
        Return dblOut
    End Function

    'getCIRPremiumFactorForWL returns CIR premium factor for Whole Life based on the respective binary table for premium and sum assured.
    Public Function getCIRPremiumFactorForWL(ByVal BinaryTable As String, ByVal iTerm As Short, ByVal iAge As Short) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        Dim pFR As Double

        pFR = getValueForDArray(BinaryTable, iAge, iTerm)
        dblOut = pFR
        Return dblOut
    End Function

    'getVolDiscFactorForFEL returns Flexible extra life volume discount factor
    Public Function getVolDiscFactorForFEL(ByVal iSumAssured As Double) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        ' The sum assured goes straight to the range lookup with no band arithmetic here.
        dblOut = getValueRangeLookUp("FEL_VolDiscFactor", 0, 1, 2, iSumAssured)
        Return dblOut
    End Function

    Public Function getVolDiscFactorForSnPM(ByVal iSumAssured As Double) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        Return dblOut
    End Function

    'getVolDiscFactorForSnPR returns single premium return volume discount factor which is dependent on the single premium
    Public Function getVolDiscFactorForSnPR(ByVal iSumAssured As Double) As Double
        'dblOut is the output value of this function
        Dim dblOut As Double = 0
        dblOut = getValueRangeLookUp("SnPR_VolDiscFactor", 0, 1, 2, iSumAssured)
        Return dblOut
    End Function


    'getFixedChargesISL returns fixed charges as mentioned in the policy document incurred monthly
    Public Function getFixedChargesISL(ByVal iYear As Short) As Double
        ' The year argument is not used. The same single admin charge applies in every year.
        getFixedChargesISL = getValueForSArray("ISL_PolicyAdminCharges", 0)
    End Function

    Public Function getFixedChargesISCB(ByVal iYear As Short) As Double
        getFixedChargesISCB = getValueForSArray("ISCB_PolicyAdminCharges", 0)
    End Function

    'getFixedChargesLTSP returns fixed charges as mentioned in the policy document incurred monthly
    Public Function getFixedChargesLTSP(ByVal iYear As Short) As Double
        getFixedChargesLTSP = getValueForSArray("LTSP_PolicyAdminCharges", 0)
    End Function

    'getFixedChargesLLSP returns fixed charges as mentioned in the policy document incurred monthly
    Public Function getFixedChargesLLSP(ByVal iYear As Short) As Double
        getFixedChargesLLSP = getValueForSArray("LLSP_PolicyAdminCharges", 0)
    End Function

    'getFixedChargesForISL returns fixed charges as mentioned in the policy document incurred monthly
    Public Function getFixedChargesForISL(ByVal iYear As Short, ByVal iType As Short) As Double
        ' Neither the year nor the type is used. The first stored value is always returned.
        getFixedChargesForISL = getValueForSArray("ISL_FixedCharges", 0)
    End Function

    Public Function getFixedChargesForISCB(ByVal iYear As Short, ByVal iType As Short) As Double
        getFixedChargesForISCB = getValueForSArray("ISCB_FixedCharges", 0)
    End Function

    'getFixedChargesAN returns fixed charges as mentioned in the policy document incurred monthly
    Public Function getFixedChargesAN(ByVal iYear As Short) As Double
        getFixedChargesAN = getValueForSArray("AN_PolicyAdminCharges", 0)
    End Function
    'getMaxGrowthLFTP returns the max allowable growth value for the LFTP plan based on the scenario number and fund type. 

    Public Function getMaxGrowthLFTP(ByVal iScenario As Short, ByVal iFund As Short) As Double
        ' The scenario selects the first index and the fund selects the second, both passed
        ' through unchanged.
        getMaxGrowthLFTP = getValueForDArray("LFTP_MaxGrowth", iScenario, iFund)
    End Function

    'getMaxGrowthLFTS returns the max allowable growth value for the LFTS plan based on the scenario number and fund type.

    Public Function getMaxGrowthLFTS(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthLFTS = getValueForDArray("LFTS_MaxGrowth", iScenario, iFund)
    End Function

    'getMaxGrowthPRLG returns the max allowable growth value for the Lifetime pension product based on the scenario number and fund type.

    Public Function getMaxGrowthPRLG(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthPRLG = getValueForDArray("PRLG_MaxGrowth", iScenario, iFund)
    End Function
    'getMaxGrowthSKUL returns the max allowable growth value for the SKUL product based on the scenario number and fund type.

    Public Function getMaxGrowthSKUL(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthSKUL = getValueForDArray("SKUL_MaxGrowth", iScenario, iFund)
    End Function


    Public Function getMaxGrowthSKSP(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthSKSP = getValueForDArray("SKSP_MaxGrowth", iScenario, iFund)
    End Function
    Public Function getMaxGrowthLLSR(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthLLSR = getValueForDArray("LLSR_MaxGrowth", iScenario, iFund)
    End Function
    Public Function getMaxGrowthWA(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthWA = getValueForDArray("WA_MaxGrowth", iScenario, iFund)
    End Function
    Public Function getMaxGrowthLTSP(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthLTSP = getValueForDArray("LTSP_MaxGrowth", iScenario, iFund)
    End Function
    Public Function getMaxGrowthLLSP(ByVal iScenario As Short, ByVal iFund As Short) As Double
        getMaxGrowthLLSP = getValueForDArray("LLSP_MaxGrowth", iScenario, iFund)
    End Function
    Public Function getMaxGrowthForISL(ByVal iScenario As Short) As Double
        ' The scenario number is used directly as the value position within the single-value
        ' array.
        getMaxGrowthForISL = getValueForSArray("ISL_dMaxGrowth", iScenario)
    End Function

    'getInvestmentManagmentChargesLTSP returns the Investment Managment Charges priod and scenario specific.

    Public Function getInvestmentManagmentChargesLTSP(ByVal iScenario As Short, ByVal iYear As Short) As Double
        ' The scenario and the year go straight through as indexes, with no rebasing.
        getInvestmentManagmentChargesLTSP = getValueForDArray("LTSP_InvestmentManagmentCharge", iScenario, iYear)
    End Function
    'getInvestmentManagmentChargesLLSP returns the Investment Managment Charges priod and scenario specific.

    Public Function getInvestmentManagmentChargesLLSP(ByVal iScenario As Short, ByVal iYear As Short) As Double
        getInvestmentManagmentChargesLLSP = getValueForDArray("LLSP_InvestmentManagmentCharge", iScenario, iYear)
    End Function


    'getInvestmentManagmentChargesForISL returns Investment Management Charges as mentioned in the policy document incurred monthly.
    Public Function getInvestmentManagmentChargesForISL(ByVal iYear As Short) As Double
        ' The year is used directly as the value position, so year 0 reads the first stored value.
        getInvestmentManagmentChargesForISL = getValueForSArray("ISL_dInvestmentMgmtCharges", iYear)
    End Function

    'getModalDiscountFactorForFEL returns Modal Discount Factor  used for flexible extra life based on the frequency of the premium payments.
    Public Function getModalDiscountFactorForFEL(ByVal iPaymentMode As Short)
        ' Payment mode codes are shifted by one. Mode 0 reads column 1.
        getModalDiscountFactorForFEL = getValueLookUp("FEL_ModalDisc_AdjFactor", 1, iPaymentMode + 1)
    End Function

    'getModalDiscountFactorForSnPR returns Modal Discount Factor  used for single premium return association of assets based on the frequency of the initial premium payments
    Public Function getModalDiscountFactorForSnPR(ByVal iPaymentMode As Short)
        ' The mode code is used unshifted here, unlike the FEL modal lookups.
        getModalDiscountFactorForSnPR = getValueLookUp("SnPR_PaymentModeFactors", 1, iPaymentMode)
    End Function

    'getModalAdjustmentFactorForFEL returns Modal Adjustment Factor  used for flexible extra life based on the frequency of the premium payments.
    Public Function getModalAdjustmentFactorForFEL(ByVal iPaymentMode As Short)
        getModalAdjustmentFactorForFEL = getValueLookUp("FEL_ModalDisc_AdjFactor", 2, iPaymentMode + 1)
    End Function


    'getModalAdjustmentFactorForSnPR returns Modal Adjustment Factor  used for single premium return based on the frequency of the initial premium payments
    Public Function getModalAdjustmentFactorForSnPR(ByVal iPaymentMode As Short)
        getModalAdjustmentFactorForSnPR = getValueLookUp("SnPRPaymentModeFactors", 2, iPaymentMode)
    End Function

    'getCashValueOnDeathPRLG returns Cash Value on Death as mentioned in the policy document according to Lifetimepension Life.
    'The cash value on death is the larger of the death benefit and the fund value between ages 7 and 75, otherwise the fund value.

    Public Function getCashValueOnDeathPRLG(ByVal iAge As Short, ByVal ddeathBenefit As Double, ByVal dFundValue As Double) As Double
        If iAge > 6 And iAge < 76 Then
            If ddeathBenefit > dFundValue Then
                getCashValueOnDeathPRLG = ddeathBenefit
            Else
                getCashValueOnDeathPRLG = dFundValue
            End If
        Else
            getCashValueOnDeathPRLG = dFundValue
        End If
    End Function

    Public Function getCashValueOnDeathForLTSP(ByVal iAge As Short, ByVal ddeathBenefit As Double, ByVal dFundValue As Double) As Double
        ' Ages 7 to 74 get the larger of the death benefit and the fund value. Outside that range,
        ' the fund value is returned.
        If iAge > 6 And iAge < 75 Then
            If ddeathBenefit > dFundValue Then
                getCashValueOnDeathForLTSP = ddeathBenefit
            Else
                getCashValueOnDeathForLTSP = dFundValue
            End If
        Else
            getCashValueOnDeathForLTSP = dFundValue
        End If
    End Function

    'getCashValueOnDeathForLLSP returns Cash Value on Death as mentioned in the policy document.
    'The cash value on death is the larger of the death benefit and the fund value between ages 7 and 74, otherwise the fund value.
    Public Function getCashValueOnDeathForLLSP(ByVal iAge As Short, ByVal ddeathBenefit As Double, ByVal dFundValue As Double) As Double
        If iAge > 6 And iAge < 75 Then
            If ddeathBenefit > dFundValue Then
                getCashValueOnDeathForLLSP = ddeathBenefit
            Else
                getCashValueOnDeathForLLSP = dFundValue
            End If
        Else
            getCashValueOnDeathForLLSP = dFundValue
        End If
    End Function

    'getCashValueOnDeathForISL returns Cash Value on Death as mentioned in the policy document in the case of Income Secure Life.
    'the funds are guranteed and non guranteed.
    'The cash value on death is the max(Gurantteed , Non Gurantteed) + death Benefit.
    Public Function getCashValueOnDeathForISL(ByVal iAge As Short, ByVal ddeathBenefit As Double, ByVal dTotFundValue As Double, ByVal dGuranteedFundValue As Double) As Double
        If iAge >= 7 Then
            ' Both values are compared after a round trip through strings, not as Doubles.
            If Val(CStr(dTotFundValue)) > Val(CStr(dGuranteedFundValue)) Then
                getCashValueOnDeathForISL = ddeathBenefit + dTotFundValue
            Else
                getCashValueOnDeathForISL = ddeathBenefit + dGuranteedFundValue
            End If
        Else
            If Val(CStr(dTotFundValue)) > Val(CStr(dGuranteedFundValue)) Then
                getCashValueOnDeathForISL = dTotFundValue
            Else
                getCashValueOnDeathForISL = dGuranteedFundValue
            End If
        End If
    End Function

    Public Function getCashValueOnDeathForISCB(ByVal iAge As Short, ByVal ddeathBenefit As Double, ByVal dTotFundValue As Double, ByVal dGuranteedFundValue As Double) As Double
        ' From age 7, the death benefit is added to the larger of the total fund value and the
        ' guaranteed fund value. Below 7, only the larger fund value is returned.
        If iAge >= 7 Then
            If Val(CStr(dTotFundValue)) > Val(CStr(dGuranteedFundValue)) Then
                getCashValueOnDeathForISCB = ddeathBenefit + dTotFundValue
            Else
                getCashValueOnDeathForISCB = ddeathBenefit + dGuranteedFundValue
            End If
        Else
            If Val(CStr(dTotFundValue)) > Val(CStr(dGuranteedFundValue)) Then
                getCashValueOnDeathForISCB = dTotFundValue
            Else
                getCashValueOnDeathForISCB = dGuranteedFundValue
            End If
        End If
    End Function

    'getSurrenderValueLTSP returns the SurrenderValue: a factor from LTSP_SurrenderValue for the first four years, the fund value thereafter.
    Public Function getSurrenderValueLTSP(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        If iYear < 5 Then
            ' Year 1 reads row 0. From year 5 on, the full fund value is returned.
            getSurrenderValueLTSP = getValueForDArray("LTSP_SurrenderValue", iYear - 1, 1) * dFundValue
        Else
            getSurrenderValueLTSP = dFundValue
        End If

    End Function

    'getSurrenderValueLLSP returns the SurrenderValue: a factor from LLSP_SurrenderValue for the first four years, the fund value thereafter.
    Public Function getSurrenderValueLLSP(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        If iYear < 5 Then
            getSurrenderValueLLSP = getValueForDArray("LLSP_SurrenderValue", iYear - 1, 1) * dFundValue
        Else
            getSurrenderValueLLSP = dFundValue
        End If
    End Function

    'getSurrenderValuePRLG returns the Surrender value for the Lifetime approach of pension product, also there has been usage of rebased the lookup value for the
    'surrender value from the table present in the binary.

    Public Function getSurrenderValuePRLG(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim iUBound As Short = getUBoundRow("PRLG_SurrenderValue")
        ' Years beyond the table's row upper bound are clamped to iUBound + 1. Every later year
        ' reuses that one entry, so the fund is still scaled by a factor and never returned whole.
        getSurrenderValuePRLG = getValueLookUp("PRLG_SurrenderValue", 1, IIf(iYear <= iUBound, iYear, iUBound + 1)) * dFundValue
    End Function

    Public Function getSurrenderValueForSKUL(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim iUBound As Short = getUBoundRow("SKUL_SurrenderValue")
        getSurrenderValueForSKUL = getValueLookUp("SKUL_SurrenderValue", 1, IIf(iYear <= iUBound, iYear, iUBound + 1)) * dFundValue
    End Function

    Public Function getSurrenderValueForSKSP(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim iUBound As Short = getUBoundRow("SKSP_SurrenderValue")
        ' Years up to iUBound + 1 take the table factor, and later years return the full fund
        ' value. Inside this branch the IIf condition always holds, so iYear is passed unchanged.
        If iYear <= iUBound + 1 Then
            getSurrenderValueForSKSP = getValueLookUp("SKSP_SurrenderValue", 1, IIf(iYear <= iUBound + 1, iYear, 0)) * dFundValue
        Else
            getSurrenderValueForSKSP = dFundValue
        End If
    End Function

    Public Function getSurrenderValueForLLSR(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim iUBound As Short = getUBoundRow("LLSR_SurrenderValue")
        If iYear <= iUBound + 1 Then
            getSurrenderValueForLLSR = getValueLookUp("LLSR_SurrenderValue", 1, IIf(iYear <= iUBound + 1, iYear, 0)) * dFundValue
        Else
            getSurrenderValueForLLSR = dFundValue
        End If
    End Function

    'Routine to get Surrender Values set as per the table "ISL_SurrenderValueFactor" in binary.dat; years beyond the table use its last row.
    Public Function getSurrenderValueForISL(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim dblSurrValue As Double = 0
        Dim intArrLength As Integer = getUBoundRow("ISL_SurrenderValueFactor")

        ' Year 1 reads row 0, and any year past the bound reuses row intArrLength. The factor is a
        ' percentage. For example, a factor of 95 on a fund of 10,000 gives 9,500.
        If iYear <= intArrLength Then
            dblSurrValue = getValueForDArray("ISL_SurrenderValueFactor", iYear - 1, 0)
        Else
            dblSurrValue = getValueForDArray("ISL_SurrenderValueFactor", intArrLength, 0)
        End If

        getSurrenderValueForISL = dFundValue * (dblSurrValue / 100)
    End Function

    Public Function getSurrenderValueForISCB(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim dblSurrValue As Double = 0
        Dim intArrLength As Integer = getUBoundRow("ISCB_SurrenderValueFactor")

        If iYear <= intArrLength Then
            dblSurrValue = getValueForDArray("ISCB_SurrenderValueFactor", iYear - 1, 0)
        Else
            dblSurrValue = getValueForDArray("ISCB_SurrenderValueFactor", intArrLength, 0)
        End If

        getSurrenderValueForISCB = dFundValue * (dblSurrValue / 100)
    End Function

    Public Function getSurrenderValueForAN(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim dblSurrValue As Double = 0
        Dim intArrLength As Integer = getUBoundRow("AN_SurrenderValueFactor")

        If iYear <= intArrLength Then
            ' Unlike ISL, the row is the year itself with no -1, and the factor is applied as a
            ' plain multiplier, not divided by 100.
            dblSurrValue = getValueForDArray("AN_SurrenderValueFactor", iYear, 0)
        Else
            dblSurrValue = getValueForDArray("AN_SurrenderValueFactor", intArrLength, 0)
        End If

        getSurrenderValueForAN = dFundValue * (dblSurrValue)
    End Function

    'This routine picks surrender value rate from the defined array - SS_SurrenderValueFactor
    Public Function getSurrenderValueForSS(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim dblSurrValue As Double = 0
        ' The cap is fixed at 20 rather than read from the table. Years past 20 reuse row 20, and
        ' the factor is a plain multiplier.
        Dim intArrLength As Integer = 20

        If iYear <= intArrLength Then
            dblSurrValue = getValueForDArray("SS_SurrenderValueFactor", iYear, 0)
        Else
            dblSurrValue = getValueForDArray("SS_SurrenderValueFactor", intArrLength, 0)
        End If

        getSurrenderValueForSS = dFundValue * (dblSurrValue)
    End Function

    'This routine picks Additional Credits value from the defined array - AddCredits_Per
    Public Function getAdditionalCreditsForISL(ByVal iYear As Short, ByVal dPremium As Double) As Double
        ' Credits fall only in years 5, 10, 15, 20, 25 and 30, at indexes 0 to 5. For example,
        ' year 15 reads index 2. Every other year returns 0, the function's default.
        If iYear = 5 Then
            getAdditionalCreditsForISL = dPremium * getValueForSArray("ISL_AddCredits_Per", 0)
        ElseIf iYear = 10 Then
            getAdditionalCreditsForISL = dPremium * getValueForSArray("ISL_AddCredits_Per", 1)
        ElseIf iYear = 15 Then
            getAdditionalCreditsForISL = dPremium * getValueForSArray("ISL_AddCredits_Per", 2)
        ElseIf iYear = 20 Then
            getAdditionalCreditsForISL = dPremium * getValueForSArray("ISL_AddCredits_Per", 3)
        ElseIf iYear = 25 Then
            getAdditionalCreditsForISL = dPremium * getValueForSArray("ISL_AddCredits_Per", 4)
        ElseIf iYear = 30 Then
            getAdditionalCreditsForISL = dPremium * getValueForSArray("ISL_AddCredits_Per", 5)
        End If

    End Function

    'Routine to get Agent comission rates
    Public Function GetAgentCommisionForLLPSP(ByVal dblPremium As Double, _
                                            ByVal intYear As Integer, _
                                            ByVal tblAgentCommisionRates As String) As Double

        Dim dblCommisionAmt As Double
        Dim dblCommisionRate As Double

        ' The caller supplies the table name, and the year selects the column in row 1. A negative
        ' product is clipped to 0.
        dblCommisionRate = getValueLookUp(tblAgentCommisionRates, 1, intYear)
        dblCommisionAmt = dblCommisionRate * dblPremium
        If dblCommisionAmt < 0 Then dblCommisionAmt = 0

        Return dblCommisionAmt

    End Function

    'Routine to get Agent comission rates for HospitalSecure
    Public Function GetAgentCommisionForHS(ByVal dblPremium As Double, _
                                            ByVal intYear As Integer, _
                                            ByVal tblAgentCommisionRates As String) As Double

        Dim dblCommisionAmt As Double
        Dim dblCommisionRate As Double

        ' This is the same lookup and clipping as the LLPSP commission, using the caller's table
        ' name.
        dblCommisionRate = getValueLookUp(tblAgentCommisionRates, 1, intYear)
        dblCommisionAmt = dblCommisionRate * dblPremium
        If dblCommisionAmt < 0 Then dblCommisionAmt = 0

        Return dblCommisionAmt

    End Function

    Private Function StrProcDecode(ByVal MyDbl As Double) As String
        Do While MyDbl \ 256 > 0
            StrProcDecode = Chr(MyDbl Mod 256) & StrProcDecode
            MyDbl = MyDbl \ 256
        Loop
        If MyDbl > 0 Then
            StrProcDecode = Chr(MyDbl) & StrProcDecode
        End If

    End Function


    Public Sub Class_Terminate_Renamed()
        ' After this, the object holds no file number, and the thread's file is closed once its
        ' last reader has terminated. Any later lookup on this object reads through number 0.
        intSharedReaders -= 1
        If intSharedReaders <= 0 Then
            FileClose(intBinaryFile)
            intSharedFile = 0
            intSharedReaders = 0
        End If
        intBinaryFile = 0   'this is to indicate that the object has been terminated.
    End Sub

    ''' <summary>
    ''' Names are matched after trimming and upper-casing both sides, so the match ignores case and
    ''' surrounding spaces. The first match wins. If no name matches, the function returns 0,
    ''' because that is the default value of a Double.
    ''' </summary>
    Public Function getValueForSArray(ByVal sParam As String, ByVal iFirstP As Short) As Double
        Dim lngToBinary As Integer    'Points to the value being searched for
        Dim j As Short
        For j = 0 To UBound(InfoHead)
            If UCase(Trim(InfoHead(j).strArrayName)) = UCase(Trim(sParam)) Then
                Dim i As Integer
                Dim dblTemp As Double
                ' For an array of type 3, the first stored value is not the parameter itself. It
                ' is read as an index into InfoHead, and j is moved to that entry. The value is
                ' then read from that entry's start. Reassigning the loop variable does no harm
                ' because the function exits straight after.
                If InfoHead(j).intArrayType = 3 Then
                    i = InfoHead(j).lngArrayStart
                    FileGet(intBinaryFile, dblTemp, i)
                    j = dblTemp
                End If
                ' Each value takes 8 bytes, so position iFirstP sits 8 * iFirstP bytes past the
                ' array start. For example, start 1001 and iFirstP 2 read from byte position 1017.
                lngToBinary = InfoHead(j).lngArrayStart + (iFirstP * 8)
                FileGet(intBinaryFile, dblTemp, lngToBinary)
                getValueForSArray = dblTemp
                Exit Function
            End If
        Next

    End Function
End Class
