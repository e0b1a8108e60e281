''' <summary>
''' Declares an empty form class with no members or behavior of its own.
''' </summary>
Public Class AutomaticBehaviorSettingsForm

End Class
