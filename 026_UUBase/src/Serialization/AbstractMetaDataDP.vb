Namespace Serialization

    ''' <summary>
    ''' What the saved calculators and workflow steps share: who made them, when, and when they
    ''' were removed (Nothing while they are not). The packages of a workbook are kept as this type
    ''' and read back as the package each one is.
    ''' </summary>
    Public MustInherit Class AbstractMetaDataDP

        Public Property Creator As String
        Public Property CreatedDate As Date?
        Public Property RemovedDate As Date?

    End Class

End Namespace
