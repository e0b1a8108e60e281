Partial Class BreakControl
    Inherits ControlledControl

End Class
