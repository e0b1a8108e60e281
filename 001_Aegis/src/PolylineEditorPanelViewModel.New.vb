Imports UUBase.Common.ObjectStyles

''' <summary>The rest of PolylineEditorPanelViewModel (PolylineEditorPanelViewModel.vb): its constructor.</summary>
Partial Public Class PolylineEditorPanelViewModel

    ''' <summary>
    ''' Follows the line style being edited so that the "invisible line" warning changes with it;
    ''' the warning's first state is worked out here.
    ''' </summary>
    Public Sub New(style As LineStyle2)
        PolylineStyle = style
        AddHandler style.PropertyChanged, AddressOf PolylineEditorPanelViewModel_PropertyChanged
        UpdateWarningDisplay()
    End Sub

End Class
