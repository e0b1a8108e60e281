Imports DevComponents.DotNetBar

''' <summary>
''' An object that gives <see cref="StromaPropertyGrid"/> the names, descriptions and categories
''' of the properties it shows.
''' </summary>
Public Interface IStromaPropertyGrid
    ReadOnly Property PropertySettingsList As List(Of PropertySettings)
End Interface
