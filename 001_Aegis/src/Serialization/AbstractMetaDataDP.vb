Namespace Serialization

    ''' <summary>
    ''' The base of the saved calculators (break, reflection, overlap, attenuation, unit charge,
    ''' workflow steps): who made the calculator, when, and when it was removed, if it was.
    ''' </summary>
    Public MustInherit Class AbstractMetaDataDP

        Public Property Creator As String
        Public Property CreatedDate As Date?
        Public Property RemovedDate As Date?

    End Class

End Namespace
