Partial Class BreakControl
    Inherits Aegis.ControlledControl

End Class
