''' <summary>
''' The properties of the active scenario's active blast (name, colour, visibility, and what it
''' holds: tonnages, powder and energy factors), shown and edited in a property grid.
''' </summary>
Public Class BlastProperties5
    Inherits ChildFormSuperClass

    Private ReadOnly _grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        Dim blast = globalSettings.ActiveProject?.ActiveScenario?.ActiveBlast
        Text = String.Format(My.Resources.UI_Strings.str_Blast_Properties_Title, blast?.Id)
        ClientSize = New Size(360, 420)
        _grid.SelectedObject = blast
        AddHandler _grid.PropertyValueChanged, Sub(s, e) globalSettings.ActiveProject.IsDirty = True
        Controls.Add(_grid)
    End Sub

    ''' <summary>The blast shown.</summary>
    Public ReadOnly Property Blast As Blast
        Get
            Return TryCast(_grid.SelectedObject, Blast)
        End Get
    End Property

End Class
