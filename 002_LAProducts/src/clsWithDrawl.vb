''' <summary>
''' Holds a withdrawal as a scenario number, a type string, a year and a Double amount, each set and
''' read through its own property with no validation or cross-checks, so unset numbers read 0 and
''' the type reads Nothing until assigned.
''' </summary>
Public Class clsWithDrawl
    Private mvariAmount As Double
    Private mvariYear As Int32
    Private mvarsType As String
    Private mvariScenario As Int32

    Property iScenarioWD() As Int32
        Get

            iScenarioWD = mvariScenario

        End Get
        Set(ByVal Value As Int32)

            mvariScenario = Value

        End Set
    End Property

    Property sTypeWD() As String
        Get

            sTypeWD = mvarsType

        End Get
        Set(ByVal Value As String)

            mvarsType = Value

        End Set
    End Property

    Property iYearWD() As Int32
        Get

            iYearWD = mvariYear

        End Get
        Set(ByVal Value As Int32)

            mvariYear = Value

        End Set
    End Property


    Property iAmountWD() As Double
        Get

            iAmountWD = mvariAmount

        End Get
        Set(ByVal Value As Double)

            mvariAmount = Value

        End Set
    End Property
End Class
