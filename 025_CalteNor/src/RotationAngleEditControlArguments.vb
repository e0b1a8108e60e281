' Carries the angle converter, convention and display format into the angle editor's constructor.
Imports UUBase.Common.Math

Public Class RotationAngleEditControlArguments
    Public Property AngleConverter As IAngleConverter
    Public Property IsDumpConvention As Boolean
    Public Property DisplayedDigits As Integer
    Public Property DisplayTrailingZeros As Boolean
End Class
