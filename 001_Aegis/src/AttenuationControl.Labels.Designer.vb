Partial Class AttenuationControl
    Inherits ControlledControl

    Protected Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents PWaveLabel As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents lbl_density As DevComponents.DotNetBar.LabelX
End Class
