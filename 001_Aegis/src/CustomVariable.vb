''' <summary>
''' A named value the user keeps on a scenario (scenario properties): saved with the scenario.
''' </summary>
Public Class CustomVariable

    Public Sub New()
    End Sub

    Public Sub New(name As String, value As String)
        Me.Name = name
        Me.Value = value
    End Sub

    Public Property Name As String
    Public Property Value As String

    ''' <summary>A variable's name is made of letters, digits and underscores.</summary>
    Public Shared Function IsVariableValid(name As String) As Boolean
        Return Not String.IsNullOrEmpty(name) AndAlso name.All(Function(c) Char.IsLetterOrDigit(c) OrElse c = "_"c)
    End Function

End Class
