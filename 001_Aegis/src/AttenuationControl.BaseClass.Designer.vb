Partial Class AttenuationControl
    Inherits Aegis.ControlledControl

End Class
