Partial Class BreakStepControl
    Inherits ControlledControl

End Class
