Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class StringResources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("UU_IO.StringResources", GetType(StringResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property str_Cannot_find_collar_toe_points() As String
            Get
                Return ResourceManager.GetString("str_Cannot_find_collar_toe_points", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Charge_Collar_Or_Toe_Empty_Invalid() As String
            Get
                Return ResourceManager.GetString("str_Charge_Collar_Or_Toe_Empty_Invalid", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Charge_Collar_Or_Toe_Outside_Hole() As String
            Get
                Return ResourceManager.GetString("str_Charge_Collar_Or_Toe_Outside_Hole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_empty_Diameter() As String
            Get
                Return ResourceManager.GetString("str_empty_Diameter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_empty_Dump() As String
            Get
                Return ResourceManager.GetString("str_empty_Dump", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_empty_Pivot_Height() As String
            Get
                Return ResourceManager.GetString("str_empty_Pivot_Height", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Hole_Id_empty() As String
            Get
                Return ResourceManager.GetString("str_Hole_Id_empty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_No_valid_dump() As String
            Get
                Return ResourceManager.GetString("str_No_valid_dump", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_No_valid_holes() As String
            Get
                Return ResourceManager.GetString("str_No_valid_holes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property str_Ring_Id_empty() As String
            Get
                Return ResourceManager.GetString("str_Ring_Id_empty", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
