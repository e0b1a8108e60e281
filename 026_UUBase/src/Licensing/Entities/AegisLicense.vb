Namespace Licensing.Entities

    ''' <summary>
    ''' The features of AEGIS that a licence grants: the designer options (always present), the
    ''' analyzer options (Nothing when no analyzer is licensed) and the developer options.
    ''' </summary>
    <Serializable>
    Public Class AegisLicense

        ''' <summary>
        ''' The option groups are marked Serializable like the outer class, because serializing a
        ''' licence also serializes the objects it holds.
        ''' </summary>
        <Serializable>
        Public Class DesignerOptions
            Public Property Basic As Boolean
            Public Property BlockModelView As Boolean
            Public Property BlockModelEvaluation As Boolean

            ''' <summary>
            ''' MemberwiseClone copies every field. All the fields are Booleans, so the copy shares
            ''' no state with the original.
            ''' </summary>
            Public Function Clone() As DesignerOptions
                Return DirectCast(MemberwiseClone(), DesignerOptions)
            End Function
        End Class

        <Serializable>
        Public Class AnalyzerOptions
            Public Property Comparisons As Boolean
            Public Property Fields As Boolean
            Public Property AdvancedIsosurface As Boolean
            Public Property AdvancedCosting As Boolean
            Public Property Break As Boolean

            Public Function Clone() As AnalyzerOptions
                Return DirectCast(MemberwiseClone(), AnalyzerOptions)
            End Function
        End Class

        <Serializable>
        Public Class DeveloperOptions
            Public Property DeveloperMode As Boolean

            Public Function Clone() As DeveloperOptions
                Return DirectCast(MemberwiseClone(), DeveloperOptions)
            End Function
        End Class

        ''' <summary>
        ''' A new licence has designer options with every flag False and no analyzer or developer
        ''' options, so every Allow property starts out False.
        ''' </summary>
        Public Sub New()
            CurrentDesignerLicense = New DesignerOptions()
        End Sub

        ''' <summary>A copy of another licence whose options can change without changing the original.</summary>
        Public Sub New(other As AegisLicense)
            ' The null-conditional operator keeps a missing group missing in the copy, rather than
            ' failing or creating empty options.
            CurrentDesignerLicense = other.CurrentDesignerLicense?.Clone()
            CurrentAnalyzerLicense = other.CurrentAnalyzerLicense?.Clone()
            CurrentDeveloperLicense = other.CurrentDeveloperLicense?.Clone()
        End Sub

        ''' <summary>
        ''' These setters are public, so any group can later be set to Nothing. The Allow properties
        ''' check for that case.
        ''' </summary>
        Public Property CurrentDesignerLicense As DesignerOptions
        Public Property CurrentAnalyzerLicense As AnalyzerOptions
        Public Property CurrentDeveloperLicense As DeveloperOptions

        ''' <summary>
        ''' Each Allow property returns False when its group is Nothing, so Nothing means the group
        ''' is not licensed. Basic, BlockModelEvaluation and DeveloperMode have no Allow property
        ''' here and must be read from the groups themselves.
        ''' </summary>
        Public ReadOnly Property AllowBlockModelView As Boolean
            Get
                Return CurrentDesignerLicense IsNot Nothing AndAlso CurrentDesignerLicense.BlockModelView
            End Get
        End Property

        Public ReadOnly Property AllowComparisons As Boolean
            Get
                Return CurrentAnalyzerLicense IsNot Nothing AndAlso CurrentAnalyzerLicense.Comparisons
            End Get
        End Property

        Public ReadOnly Property AllowFields As Boolean
            Get
                Return CurrentAnalyzerLicense IsNot Nothing AndAlso CurrentAnalyzerLicense.Fields
            End Get
        End Property

        Public ReadOnly Property AllowAdvancedIsosurface As Boolean
            Get
                Return CurrentAnalyzerLicense IsNot Nothing AndAlso CurrentAnalyzerLicense.AdvancedIsosurface
            End Get
        End Property

        Public ReadOnly Property AllowAdvancedCosting As Boolean
            Get
                Return CurrentAnalyzerLicense IsNot Nothing AndAlso CurrentAnalyzerLicense.AdvancedCosting
            End Get
        End Property

        Public ReadOnly Property AllowBreak As Boolean
            Get
                Return CurrentAnalyzerLicense IsNot Nothing AndAlso CurrentAnalyzerLicense.Break
            End Get
        End Property

    End Class

End Namespace
