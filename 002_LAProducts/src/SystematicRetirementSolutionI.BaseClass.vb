Partial Public Class SystematicRetirementSolutionI
    Inherits Product

End Class
