Namespace Data.Core

    ''' <summary>
    ''' The property names of the database's entities that the database grids bind their columns
    ''' to, by entity (UUBase.Data.Core.Explosive.Name, ...). They stand in a module so that the
    ''' entity types of UUBase.Common.Core keep their names where both namespaces are imported.
    ''' </summary>
    Public Module PropertyIdentifiers

        Public NotInheritable Class Explosive
            Private Sub New()
            End Sub
            Public Const ID As String = "ID"
            Public Const Name As String = "Name"
            Public Const Density As String = "LoadedDensity"
            Public Const Supplier As String = "ManufacturerName"
        End Class

        Public NotInheritable Class Rock
            Private Sub New()
            End Sub
            Public Const ID As String = "ID"
            Public Const Name As String = "Name"
            Public Const Supplier As String = "DataSource"
            ''' <summary>The rock's mass per volume, shown in a weight unit per cubic metre.</summary>
            Public Const Weight As String = "Density"
        End Class

        Public NotInheritable Class Primer
            Private Sub New()
            End Sub
            Public Const ID As String = "ID"
            Public Const Name As String = "Name"
            Public Const Manufacturer As String = "ManufacturerName"
        End Class

        Public NotInheritable Class Detonator
            Private Sub New()
            End Sub
            Public Const ID As String = "ID"
            Public Const Name As String = "Name"
            Public Const Supplier As String = "ManufacturerName"
        End Class

        ''' <summary>The mines of the database.</summary>
        Public NotInheritable Class MineField
            Private Sub New()
            End Sub
            Public Const ID As String = "ID"
            Public Const Name As String = "Name"
        End Class

    End Module

End Namespace
