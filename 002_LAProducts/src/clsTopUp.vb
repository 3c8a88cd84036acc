' Holds a top-up as a type string, a year and an amount; each setter stores its value as given and
' each getter returns it, with no checks between them.
Option Explicit On
Public Class clsTopUp
    Private mvariAmount As Double
    Private mvariYear As Int32
    ''' <summary>
    ''' Starts as Nothing, so sType reads Nothing until it is assigned.
    ''' </summary>
    Private mvarsType As String

    Property sType() As String
        Get

            sType = mvarsType

        End Get
        Set(ByVal Value As String)

            mvarsType = Value

        End Set
    End Property

    Property iyear() As Int32
        Get

            iyear = mvariYear

        End Get
        Set(ByVal Value As Int32)

            mvariYear = Value

        End Set
    End Property


    ''' <summary>
    ''' Declared as Double, so iAmount keeps fractional amounts.
    ''' </summary>
    Property iAmount() As Double
        Get

            iAmount = mvariAmount

        End Get
        Set(ByVal Value As Double)

            mvariAmount = Value

        End Set
    End Property
End Class
