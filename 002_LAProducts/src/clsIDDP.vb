' Holds a year, an integer iSAIDDP value and a Double amount; setters store values unchanged and
' getters return them, with no validation, so unset fields read 0.
Option Explicit On
Public Class clsIDDP
    Private mvariYearIDDB As Int32
    Private mvariSAIDDB As Int32
    Private mvardAmountIDDB As Double
    Property dAmountIDDP() As Double
        Get
            dAmountIDDP = mvardAmountIDDB
        End Get
        Set(ByVal Value As Double)
            mvardAmountIDDB = Value
        End Set
    End Property
    Property iYearIDDP() As Int32
        Get
            iYearIDDP = mvariYearIDDB
        End Get
        Set(ByVal Value As Int32)
            mvariYearIDDB = Value
        End Set
    End Property
    ''' <summary>
    ''' iSAIDDP reads and writes mvariSAIDDB, a field separate from the year and amount fields.
    ''' </summary>
    Property iSAIDDP() As Int32
        Get
            iSAIDDP = mvariSAIDDB
        End Get
        Set(ByVal Value As Int32)
            mvariSAIDDB = Value
        End Set
    End Property
End Class
