Partial Class ReflectionViewControl
    Inherits calmeZo.Aegis.UI.ControlledControl

End Class
