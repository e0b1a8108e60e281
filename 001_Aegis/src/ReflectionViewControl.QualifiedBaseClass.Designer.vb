Partial Class ReflectionViewControl
    Inherits Aegis.ControlledControl

End Class
