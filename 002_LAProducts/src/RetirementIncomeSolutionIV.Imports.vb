Imports System.Data.SqlClient

Partial Public Class RetirementIncomeSolutionIV
    Inherits Product

End Class
