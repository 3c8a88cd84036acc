''' <summary>
''' Declares a callback taking two strings and an integer, returning nothing.
''' </summary>
Public Delegate Sub SetParameterValueDelegate(ByVal value As String, ByVal valType As String, ByVal totalPrem As Integer)
