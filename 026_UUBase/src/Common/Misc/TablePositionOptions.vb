Namespace Common.Positioning

    ''' <summary>Where the tables and views place their texts.</summary>
    Public NotInheritable Class TablePositionOptions

        ''' <summary>Where a hole's timing text is drawn.</summary>
        Public Enum TimingPositioning
            PrimingPoint
            Toe
            Collar
        End Enum

    End Class

End Namespace
