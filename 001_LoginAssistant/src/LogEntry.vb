''' <summary>
''' Holds one log record as four string fields: timestamp, message, extra detail and category. Each
''' field is exposed through a plain get/set property with no validation, and every field starts as
''' an empty string rather than Nothing, so reading a property that was never set returns an empty
''' string.
''' </summary>
Public Class LogEntry

    Private _timestamp As String = ""
    Private _message As String = ""
    Private _additionalInfo As String = ""
    Private _category As String = ""

    Property [TimeStamp]() As String
        Get
            Return _timestamp
        End Get
        Set(ByVal Value As String)
            _timestamp = Value
        End Set
    End Property

    Property [Message]() As String
        Get
            Return _message
        End Get
        Set(ByVal Value As String)
            _message = Value
        End Set
    End Property

    Property [AdditionalInfo]() As String
        Get
            Return _additionalInfo
        End Get
        Set(ByVal Value As String)
            _additionalInfo = Value
        End Set
    End Property

    Property [Category]() As String
        Get
            Return _category
        End Get
        Set(ByVal Value As String)
            _category = Value
        End Set
    End Property

End Class
