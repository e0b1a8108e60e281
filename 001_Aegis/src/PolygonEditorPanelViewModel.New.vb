Imports UUBase.Common.ObjectStyles

''' <summary>The rest of PolygonEditorPanelViewModel (PolygonEditorPanelViewModel.vb): its constructor.</summary>
Partial Public Class PolygonEditorPanelViewModel

    ''' <summary>
    ''' Follows the style being edited (and its fill) so that the "nothing visible" warning
    ''' changes with it; the warning's first state is worked out here.
    ''' </summary>
    Public Sub New(style As PolygonStyle)
        PolygonStyle = style
        AddHandler style.PropertyChanged, AddressOf PolygonEditorPanelViewModel_PropertyChanged
        If style.Fill IsNot Nothing Then AddHandler style.Fill.PropertyChanged, AddressOf PolygonEditorPanelViewModel_PropertyChanged
        UpdateWarningDisplay()
    End Sub

End Class
