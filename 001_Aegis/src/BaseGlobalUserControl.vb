''' <summary>
''' Keeps a GlobalSettings reference in protected _global for derived controls; the designer never
''' serializes the property, so it is assigned from code.
''' </summary>
Public Class BaseGlobalUserControl

    Protected _global As GlobalSettings

    ''' <summary>
    ''' 系統設定值
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable Property GlobalSettings As GlobalSettings
        Get
            Return _global
        End Get
        Set(value As GlobalSettings)
            _global = value
        End Set
    End Property
End Class
