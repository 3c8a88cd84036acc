Partial Public Class SystematicRetirementSolutionII
    Inherits Product

End Class
