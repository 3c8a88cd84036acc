' Holds a year and an amount as plain storage; each setter stores its value unchanged and each
' getter returns it, with no checks.
Option Explicit On
Public Class clsIDDB
    Private mvariYearIDDB As Int32
    Private mvardAmountIDDB As Double
    ''' <summary>
    ''' The amount is a Double, so fractional values are kept; it reads 0 until set.
    ''' </summary>
    Property dAmountIDDB() As Double
        Get
            dAmountIDDB = mvardAmountIDDB
        End Get
        Set(ByVal Value As Double)
            mvardAmountIDDB = Value
        End Set
    End Property
    Property iYearIDDB() As Int32
        Get
            iYearIDDB = mvariYearIDDB
        End Get
        Set(ByVal Value As Int32)
            mvariYearIDDB = Value
        End Set
    End Property
End Class
