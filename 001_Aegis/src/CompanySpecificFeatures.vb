''' <summary>
''' Switches of the features built for particular companies. None is built into this program, so
''' each switch is off.
''' </summary>
Public NotInheritable Class CompanySpecificFeatures

    ''' <summary>The company's own IREDES workflow, which replaces the entity field slices of the section views.</summary>
    Public Shared ReadOnly Property IREDES As Boolean = False

End Class

''' <summary>
''' The switch of the extended field display (scalar field slices drawn in the section views). It is
''' not built into this program, so it is off.
''' </summary>
Public Module isFieldDisplayEX

    Public Function HasFlag() As Boolean
        Return False
    End Function

End Module
