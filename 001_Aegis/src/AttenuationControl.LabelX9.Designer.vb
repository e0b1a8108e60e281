Partial Class AttenuationControl
    Inherits Aegis.ControlledControl

    Protected Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
End Class
