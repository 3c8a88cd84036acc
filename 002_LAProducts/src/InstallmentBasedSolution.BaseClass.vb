Partial Public Class InstallmentBasedSolution
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
