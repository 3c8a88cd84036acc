''' <summary>
''' Holds values as a plain mutable record: each private field is read and written only through its
''' matching public property, and no getter or setter validates, converts or computes anything.
''' Visual Basic identifiers ignore letter case, so each property name differs from its field by
''' more than case, for example B1_Maturity8 for B1Maturity8 or TermA for Teerm. Callers must set
''' every value they later read, because unset numbers come back as 0 and unset strings as Nothing.
''' </summary>
Public Class RISIV

    ''' <summary>
    ''' Numeric fields start at 0 and keep whatever a setter last stored, negative or NaN included,
    ''' since no setter checks its input.
    ''' </summary>
    Dim img1premium As Double = 0
    Dim img1PPT As Double = 0
    Dim img18maturityvalue As Double = 0
    Dim img14maturityvalue As Double = 0
    Dim img1Age As Double = 0
    Dim img1Term As Double = 0
    Dim img2Uaspouse As Double = 0
    Dim img2forspouse As Double = 0
    Dim img2forNominee As Double = 0
    Dim img2LumpSumAmount As Double = 0
    Dim premiumpayable1to7 As Double = 0
    Dim benefit2a8Term As Double = 0
    Dim benefit2a4Term As Double = 0
    ''' <summary>
    ''' A member named Today hides the Visual Basic Today function inside this class. New DateTime
    ''' gives the default DateTime value rather than the current date, so Tody returns that default
    ''' until a caller sets it.
    ''' </summary>
    Dim Today As New System.DateTime
    Dim currentAge As Double = 0
    ''' <summary>
    ''' This field has no initializer, but a Double still starts at 0, the same as the fields around
    ''' it.
    ''' </summary>
    Dim dblSpouseAge As Double
    Dim Teerm As Double = 0
    Dim ppayable1to5in As Double = 0
    Dim PoliyTermT As Double = 0
    Dim PremiumPaymentTermT As Double = 0
    ''' <summary>
    ''' String fields here and below have no initializer and are Nothing until set, so code that
    ''' reads them before assignment must handle Nothing.
    ''' </summary>
    Dim PremiumPaymentModeT As String
    Dim ModalPremiumT As Double = 0
    Dim SumAssuredT As Double = 0
    Dim AnnualPremiumT As Double = 0
    Dim B1Maturity8 As Double = 0
    Dim B1Annual8 As Double = 0
    Dim B1Lump8 As Double = 0
    Dim B1Maturity4 As Double = 0
    Dim B1Annual4 As Double = 0
    Dim B1Lump4 As Double = 0
    Dim B2Maturity8 As Double = 0
    Dim B2Lump8 As Double = 0
    Dim B2Maturity4 As Double = 0
    Dim B2Lump4 As Double = 0
    Dim AD_PS1_SalesChannel As String
    Dim strName As String
    Dim strGender As String

    ''' <summary>
    ''' The double underscore keeps this property name distinct from the field AD_PS1_SalesChannel,
    ''' which has a single underscore.
    ''' </summary>
    Public Property AD__PS1_SalesChannel() As String
		Get
			Return AD_PS1_SalesChannel
		End Get
		Set(ByVal Value As String)
			AD_PS1_SalesChannel = Value
		End Set
	End Property

    Public Property B1_Maturity8() As Double
        Get
            Return B1Maturity8
        End Get
        Set(ByVal Value As Double)
            B1Maturity8 = Value
        End Set
    End Property
    Public Property B1_Annual8() As Double
        Get
            Return B1Annual8
        End Get
        Set(ByVal Value As Double)
            B1Annual8 = Value
        End Set
    End Property
    Public Property B1_Lump8() As Double
        Get
            Return B1Lump8
        End Get
        Set(ByVal Value As Double)
            B1Lump8 = Value
        End Set
    End Property

    Public Property B1_Maturity4() As Double
        Get
            Return B1Maturity4
        End Get
        Set(ByVal Value As Double)
            B1Maturity4 = Value
        End Set
    End Property
    Public Property B1_Annual4() As Double
        Get
            Return B1Annual4
        End Get
        Set(ByVal Value As Double)
            B1Annual4 = Value
        End Set
    End Property
    Public Property B1_Lump4() As Double
        Get
            Return B1Lump4
        End Get
        Set(ByVal Value As Double)
            B1Lump4 = Value
        End Set
    End Property

    Public Property B2_Maturity8() As Double
        Get
            Return B2Maturity8
        End Get
        Set(ByVal Value As Double)
            B2Maturity8 = Value
        End Set
    End Property
    Public Property B2_Lump8() As Double
        Get
            Return B2Lump8
        End Get
        Set(ByVal Value As Double)
            B2Lump8 = Value
        End Set
    End Property

    Public Property B2_Maturity4() As Double
        Get
            Return B2Maturity4
        End Get
        Set(ByVal Value As Double)
            B2Maturity4 = Value
        End Set
    End Property
    Public Property B2_Lump4() As Double
        Get
            Return B2Lump4
        End Get
        Set(ByVal Value As Double)
            B2Lump4 = Value
        End Set
    End Property

    ''' <summary>
    ''' The T-prefixed properties are separate stores. Setting one, such as TModalPremium, leaves
    ''' TAnnualPremium and the rest unchanged, so any relation between them must be kept by the
    ''' caller.
    ''' </summary>
    Public Property TPoliyTerm() As Double
        Get
            Return PoliyTermT
        End Get
        Set(ByVal Value As Double)
            PoliyTermT = Value
        End Set
    End Property
    Public Property TPremiumPaymentTerm() As Double
        Get
            Return PremiumPaymentTermT
        End Get
        Set(ByVal Value As Double)
            PremiumPaymentTermT = Value
        End Set
    End Property
    Public Property TPremiumPaymentMode() As String
        Get
            Return PremiumPaymentModeT
        End Get
        Set(ByVal Value As String)
            PremiumPaymentModeT = Value
        End Set
    End Property
    Public Property TModalPremium() As Double
        Get
            Return ModalPremiumT
        End Get
        Set(ByVal Value As Double)
            ModalPremiumT = Value
        End Set
    End Property
    Public Property TSumAssured() As Double
        Get
            Return SumAssuredT
        End Get
        Set(ByVal Value As Double)
            SumAssuredT = Value
        End Set
    End Property
    Public Property TAnnualPremium() As Double
        Get
            Return AnnualPremiumT
        End Get
        Set(ByVal Value As Double)
            AnnualPremiumT = Value
        End Set
    End Property
    ''' <summary>
    ''' ppayable1to5 backs ppayable1to5in, and ppayable1to7 backs premiumpayable1to7. The two are
    ''' unrelated stores, and neither is filled from the other.
    ''' </summary>
    Public Property ppayable1to5() As Double
        Get
            Return ppayable1to5in
        End Get
        Set(ByVal Value As Double)
            ppayable1to5in = Value
        End Set
    End Property

    ''' <summary>
    ''' TermA exposes Teerm, which is a different field from both image1Term and TPoliyTerm. The
    ''' three are not kept in step.
    ''' </summary>
    Public Property TermA() As Double
        Get
            Return Teerm
        End Get
        Set(ByVal Value As Double)
            Teerm = Value
        End Set
    End Property
    ''' <summary>
    ''' To the compiler, lowercase name is the same identifier as Name, so on an instance x.Name and
    ''' x.name both reach this property.
    ''' </summary>
    Public Property name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property
    Public Property Gender() As String
        Get
            Return strGender
        End Get
        Set(ByVal Value As String)
            strGender = Value
        End Set
    End Property
    Public Property image1premium() As Double
        Get
            Return img1premium
        End Get
        Set(ByVal Value As Double)
            img1premium = Value
        End Set
    End Property
    Public Property image1PPT() As Double
        Get
            Return img1PPT
        End Get
        Set(ByVal Value As Double)
            img1PPT = Value
        End Set
    End Property
    Public Property image18maturityvalue() As Double
        Get
            Return img18maturityvalue
        End Get
        Set(ByVal Value As Double)
            img18maturityvalue = Value
        End Set
    End Property
    Public Property image14maturityvalue() As Double
        Get
            Return img14maturityvalue
        End Get
        Set(ByVal Value As Double)
            img14maturityvalue = Value
        End Set
    End Property
    Public Property image1Age() As Double
        Get
            Return img1Age
        End Get
        Set(ByVal Value As Double)
            img1Age = Value
        End Set
    End Property
    Public Property image1Term() As Double
        Get
            Return img1Term
        End Get
        Set(ByVal Value As Double)
            img1Term = Value
        End Set
    End Property
    ''' <summary>
    ''' These property names drop or change letters of their fields: img2Uspouse reads img2Uaspouse
    ''' and img2spouse reads img2forspouse. Trace a value by its field name rather than by the
    ''' property name.
    ''' </summary>
    Public Property img2Uspouse() As Double
        Get
            Return img2Uaspouse
        End Get
        Set(ByVal Value As Double)
            img2Uaspouse = Value
        End Set
    End Property
    Public Property img2spouse() As Double
        Get
            Return img2forspouse
        End Get
        Set(ByVal Value As Double)
            img2forspouse = Value
        End Set
    End Property
    Public Property img2Nominee() As Double
        Get
            Return img2forNominee
        End Get
        Set(ByVal Value As Double)
            img2forNominee = Value
        End Set
    End Property
    Public Property img2LSumAmount() As Double
        Get
            Return img2LumpSumAmount
        End Get
        Set(ByVal Value As Double)
            img2LumpSumAmount = Value
        End Set
    End Property
    Public Property ppayable1to7() As Double
        Get
            Return premiumpayable1to7
        End Get
        Set(ByVal Value As Double)
            premiumpayable1to7 = Value
        End Set
    End Property
    Public Property benef2a8Term() As Double
        Get
            Return benefit2a8Term
        End Get
        Set(ByVal Value As Double)
            benefit2a8Term = Value
        End Set
    End Property
    Public Property benef2a4Term() As Double
        Get
            Return benefit2a4Term
        End Get
        Set(ByVal Value As Double)
            benefit2a4Term = Value
        End Set
    End Property
    ''' <summary>
    ''' This property returns the stored Today field, not the system clock, so two reads give the
    ''' same value unless a setter ran in between.
    ''' </summary>
    Public Property Tody() As Date
        Get
            Return Today
        End Get
        Set(ByVal Value As Date)
            Today = Value
        End Set
    End Property
    Public Property CurrntAge() As Double
        Get
            Return currentAge
        End Get
        Set(ByVal Value As Double)
            currentAge = Value
        End Set
    End Property
    ''' <summary>
    ''' SpouseAge, CurrntAge and image1Age are independent fields. Nothing here computes one age
    ''' from another or from Tody.
    ''' </summary>
    Public Property SpouseAge() As Double
        Get
            Return dblSpouseAge
        End Get
        Set(ByVal Value As Double)
            dblSpouseAge = Value
        End Set
    End Property
End Class
