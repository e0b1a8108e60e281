Namespace ResourceAccess
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ResourceStrings
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ProjectTree.Strings", GetType(ResourceStrings).Assembly)
                    resourceMan = temp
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
        
        Friend Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the() As String
            Get
                Return ResourceManager.GetString("str_Are_you_sure_you_want_to_delete_the", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Are_you_sure_you_want_to_delete_the1() As String
            Get
                Return ResourceManager.GetString("str_Are_you_sure_you_want_to_delete_the1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Assign_Mesh_Type() As String
            Get
                Return ResourceManager.GetString("str_Assign_Mesh_Type", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Assign_meshes() As String
            Get
                Return ResourceManager.GetString("str_Assign_meshes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Change_Colour() As String
            Get
                Return ResourceManager.GetString("str_Change_Colour", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Change_Mesh_Colour() As String
            Get
                Return ResourceManager.GetString("str_Change_Mesh_Colour", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Delete() As String
            Get
                Return ResourceManager.GetString("str_Delete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Delete_All() As String
            Get
                Return ResourceManager.GetString("str_Delete_All", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Delete_entities() As String
            Get
                Return ResourceManager.GetString("str_Delete_entities", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Delete_Mesh() As String
            Get
                Return ResourceManager.GetString("str_Delete_Mesh", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Display_All() As String
            Get
                Return ResourceManager.GetString("str_Display_All", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Hide_All() As String
            Get
                Return ResourceManager.GetString("str_Hide_All", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Mesh_Type() As String
            Get
                Return ResourceManager.GetString("str_Mesh_Type", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_None() As String
            Get
                Return ResourceManager.GetString("str_None", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Ore_Contacts_or_Stope_Shapes() As String
            Get
                Return ResourceManager.GetString("str_Ore_Contacts_or_Stope_Shapes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Properties() As String
            Get
                Return ResourceManager.GetString("str_Properties", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Rename() As String
            Get
                Return ResourceManager.GetString("str_Rename", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Selected() As String
            Get
                Return ResourceManager.GetString("str_Selected", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Stope_Limits() As String
            Get
                Return ResourceManager.GetString("str_Stope_Limits", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Toggle_Mesh_Transparency() As String
            Get
                Return ResourceManager.GetString("str_Toggle_Mesh_Transparency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Toggle_Mesh_Visibility() As String
            Get
                Return ResourceManager.GetString("str_Toggle_Mesh_Visibility", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Toggle_Transparency() As String
            Get
                Return ResourceManager.GetString("str_Toggle_Transparency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Toggle_Visibility() As String
            Get
                Return ResourceManager.GetString("str_Toggle_Visibility", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property strContextMenuTitle() As String
            Get
                Return ResourceManager.GetString("strContextMenuTitle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Void() As String
            Get
                Return ResourceManager.GetString("str_Void", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
