Partial Class ReflectionViewControl
    Inherits ControlledControl

End Class
