Partial Class UnitChargeCalculatorView
    Inherits Aegis.ControlledControl

    Public WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
End Class
