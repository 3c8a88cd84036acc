Namespace Auto

    ' Codes the product screens pass to EBIParameters.getAnnuity and the mortality lookups.
    Public Enum Gender
        Male = 1
        Female = 2
    End Enum

    ' Index of the pension frequency combo: Annual, Half Yearly, Quarterly, Monthly.
    Public Enum ModePension
        Yearly = 0
        HalfYearly = 1
        Quarterly = 2
        Monthly = 3
    End Enum

    ' Annuity options 0 to 3 (life without / with return of purchase price, joint with / without
    ' it); 4 to 6 are the guaranteed periods, which getAnnuity tests by number.
    Public Enum PensionType
        SingleLife = 0
        LifeJoinLife100 = 1
        JointLife100 = 2
        JointLife60 = 3
        JointLifeSurvivor60 = 3
    End Enum

End Namespace
