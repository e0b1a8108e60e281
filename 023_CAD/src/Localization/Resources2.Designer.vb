Namespace Localization

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Resources2

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager(Features.StringLookup.sn(0), GetType(Resources2).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property str_Aegis_Screenshot_png() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(4), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Az() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(8), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Bottom() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(12), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Bottom_Up_is_North() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(16), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Cancel() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(20), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Change_Viewport_Color() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(24), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Copy_view_to_clipboard() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(28), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Down() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(32), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_East() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(36), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Exception_Occurred_During_Import() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(40), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_grade() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(44), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_High_Quality() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(48), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Horizontal() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(52), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Invoke_Measureing_Tool() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(56), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Low_Quality() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(60), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Measure() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(64), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Medium_Quality() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(68), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_North() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(72), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_North_East() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(76), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_North_West() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(80), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Pan() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(84), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Render_Quality() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(88), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Rotate() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(92), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Section_View() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(96), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Select() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(100), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_South() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(104), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_South_East() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(108), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_South_West() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(112), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Toggle_Section_View() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(116), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Top() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(120), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Top_Up_is_North() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(124), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Up() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(128), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Views() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(132), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_West() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(136), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_WorkingPlane() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(140), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_Zoom_Fit() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(144), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String33() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(148), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String34() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(152), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String35() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(156), resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String36() As String
            Get
                Return ResourceManager.GetString(Features.StringLookup.sn(160), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
