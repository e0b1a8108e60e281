Imports DevComponents.DotNetBar

Partial Class ReflectionViewControl
    Inherits ControlledControl

    Protected Friend WithEvents LabelX9 As LabelX
    Protected Friend WithEvents lbl_density As LabelX
    Protected Friend WithEvents LabelX5 As LabelX
    Protected Friend WithEvents PWaveLabel As LabelX
End Class
