''' <summary>
''' Holds a name and a gender as strings plus 26 Double values, each in a private field behind a
''' read/write property. The class has no constructor, methods or calculations. A caller fills it by
''' setting properties in any order and reads the same values back. No property reads or changes any
''' field other than its own, and none validates its input, so the object is a set of independent
''' values.
''' </summary>
Public Class pdfInputDetails

    ''' <summary>
    ''' strName and strGender start as Nothing, so reading name or Gender before it is set yields
    ''' Nothing.
    ''' </summary>
    Private strName As String
    Private strGender As String
    ''' <summary>
    ''' Every numeric field defaults to 0 until its property is set, so an unset amount cannot be
    ''' told apart from one deliberately set to 0.
    ''' </summary>
    Private EarlyliquidityMonthly As Double
    Private para2MonthlyAnnual As Double
    Private whatYouPayAmt As Double
    Private cashbenefitAmt As Double
    Private cashbenefitMonthYear As Double
    Private BenefitAmtA10th As Double
    Private BenefitAmtB10th As Double
    Private BenefitAmtC15th As Double
    Private BenefitAmtD15th As Double
    Private premiumsPayable As Double
    ''' <summary>
    ''' PolicyYear and Age are Doubles like the amounts, so a fractional value such as 35.5 is kept
    ''' exactly as given, with no rounding or truncation.
    ''' </summary>
    Private PolicyYear As Double
    Private Age As Double
    Private AnnualisedPremium As Double
    Private AnnualisedGuaranteedCashBenfit As Double
    Private MaturityBenefit As Double
    Private DeathBenefit As Double
    Private DeathBenefitA As Double
    Private img5yearAmt As Double
    Private imgAmount As Double
    Private imgCurrentage As Double
    Private imgMonthYear As Double
    Private imgMB10 As Double
    Private imgMB6 As Double
    Private imgMB8 As Double
    Private imgMB4 As Double
    Private MaturityBenefitA As Double


    ''' <summary>
    ''' These properties carry no access modifier, so Visual Basic makes them Public; each getter
    ''' returns its field and each setter stores the value unchanged.
    ''' </summary>
    Property name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property

    Property Gender() As String
        Get
            Return strGender
        End Get
        Set(ByVal Value As String)
            strGender = Value
        End Set
    End Property

    ''' <summary>
    ''' No setter checks its value: negative numbers, NaN or infinity are stored as given, so any
    ''' range rule has to be applied by the code that sets them.
    ''' </summary>
    Property ELMonthly() As Double
        Get
            Return EarlyliquidityMonthly
        End Get
        Set(ByVal Value As Double)
            EarlyliquidityMonthly = Value
        End Set
    End Property

    Property Para2MA() As Double
        Get
            Return para2MonthlyAnnual
        End Get
        Set(ByVal Value As Double)
            para2MonthlyAnnual = Value
        End Set
    End Property

    Property WhatYouAmt() As Double
        Get
            Return whatYouPayAmt
        End Get
        Set(ByVal Value As Double)
            whatYouPayAmt = Value
        End Set
    End Property

    Property CBAmt() As Double
        Get
            Return cashbenefitAmt
        End Get
        Set(ByVal Value As Double)
            cashbenefitAmt = Value
        End Set
    End Property

    Property CBMonthYear() As Double
        Get
            Return cashbenefitMonthYear
        End Get
        Set(ByVal Value As Double)
            cashbenefitMonthYear = Value
        End Set
    End Property
    ''' <summary>
    ''' The four BAmt properties each back a separate field, so setting one leaves the other three
    ''' untouched.
    ''' </summary>
    Property BAmtA10th() As Double
        Get
            Return BenefitAmtA10th
        End Get
        Set(ByVal Value As Double)
            BenefitAmtA10th = Value
        End Set
    End Property
    Property BAmtB10th() As Double
        Get
            Return BenefitAmtB10th
        End Get
        Set(ByVal Value As Double)
            BenefitAmtB10th = Value
        End Set
    End Property
    Property BAmtC15th() As Double
        Get
            Return BenefitAmtC15th
        End Get
        Set(ByVal Value As Double)
            BenefitAmtC15th = Value
        End Set
    End Property
    Property BAmtD15th() As Double
        Get
            Return BenefitAmtD15th
        End Get
        Set(ByVal Value As Double)
            BenefitAmtD15th = Value
        End Set
    End Property

    Property PPayable() As Double
        Get
            Return premiumsPayable
        End Get
        Set(ByVal Value As Double)
            premiumsPayable = Value
        End Set
    End Property

    Property PYear() As Double
        Get
            Return PolicyYear
        End Get
        Set(ByVal Value As Double)
            PolicyYear = Value
        End Set
    End Property

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so each property name must differ from its field;
    ''' renaming age_a to Age would clash with the field and fail to compile.
    ''' </summary>
    Property age_a() As Double
        Get
            Return Age
        End Get
        Set(ByVal Value As Double)
            Age = Value
        End Set
    End Property

    Property aPremium() As Double
        Get
            Return AnnualisedPremium
        End Get
        Set(ByVal Value As Double)
            AnnualisedPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' The field keeps its spelling as it stands, while annualisedGuaranteedCB is the only name
    ''' visible outside the class.
    ''' </summary>
    Property annualisedGuaranteedCB() As Double
        Get
            Return AnnualisedGuaranteedCashBenfit
        End Get
        Set(ByVal Value As Double)
            AnnualisedGuaranteedCashBenfit = Value
        End Set
    End Property

    ''' <summary>
    ''' maturityB and maturityBA, like deathB and deathBA, are stored independently, and nothing
    ''' here derives one from the other.
    ''' </summary>
    Property maturityB() As Double
        Get
            Return MaturityBenefit
        End Get
        Set(ByVal Value As Double)
            MaturityBenefit = Value
        End Set
    End Property

    Property deathB() As Double
        Get
            Return DeathBenefit
        End Get
        Set(ByVal Value As Double)
            DeathBenefit = Value
        End Set
    End Property
    Property deathBA() As Double
        Get
            Return DeathBenefitA
        End Get
        Set(ByVal Value As Double)
            DeathBenefitA = Value
        End Set
    End Property
    ''' <summary>
    ''' The img-prefixed properties are plain stores like the rest, and none of them is computed
    ''' from another property.
    ''' </summary>
    Property img5yrAmt() As Double
        Get
            Return img5yearAmt
        End Get
        Set(ByVal Value As Double)
            img5yearAmt = Value
        End Set
    End Property
    Property imgAmt() As Double
        Get
            Return imgAmount
        End Get
        Set(ByVal Value As Double)
            imgAmount = Value
        End Set
    End Property
    Property imgAge() As Double
        Get
            Return imgCurrentage
        End Get
        Set(ByVal Value As Double)
            imgCurrentage = Value
        End Set
    End Property
    Property imgMonthyr() As Double
        Get
            Return imgMonthYear
        End Get
        Set(ByVal Value As Double)
            imgMonthYear = Value
        End Set
    End Property
    Property imgMB_10() As Double
        Get
            Return imgMB10
        End Get
        Set(ByVal Value As Double)
            imgMB10 = Value
        End Set
    End Property
    Property imgMB_6() As Double
        Get
            Return imgMB6
        End Get
        Set(ByVal Value As Double)
            imgMB6 = Value
        End Set
    End Property
    Property imgMB_8() As Double
        Get
            Return imgMB8
        End Get
        Set(ByVal Value As Double)
            imgMB8 = Value
        End Set
    End Property
    Property imgMB_4() As Double
        Get
            Return imgMB4
        End Get
        Set(ByVal Value As Double)
            imgMB4 = Value
        End Set
    End Property
    ''' <summary>
    ''' Being declared last implies no order: since no property reads another, maturityBA can be set
    ''' before or after any of the others.
    ''' </summary>
    Property maturityBA() As Double
        Get
            Return MaturityBenefitA
        End Get
        Set(ByVal Value As Double)
            MaturityBenefitA = Value
        End Set
    End Property
End Class
