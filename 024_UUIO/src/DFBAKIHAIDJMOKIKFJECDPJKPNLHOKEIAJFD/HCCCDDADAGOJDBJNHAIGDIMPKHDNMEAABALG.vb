' Declares an attribute that is visible to COM and may be applied many times to assemblies, types,
' members, parameters and delegates; derived types do not inherit it. It carries three Boolean
' flags and a description, all settable as named arguments where the attribute is applied.
Imports System.Runtime.InteropServices

Namespace DFBAKIHAIDJMOKIKFJECDPJKPNLHOKEIAJFD
    ''' <summary>
    ''' 用于标记不检查原型中指明异常的缺陷的方法，一般情况下不要使用
    ''' </summary>
    <ComVisible(True)>
    <AttributeUsage(AttributeTargets.Assembly Or AttributeTargets.Class Or AttributeTargets.Struct Or AttributeTargets.Enum Or AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Event Or AttributeTargets.Interface Or AttributeTargets.Parameter Or AttributeTargets.Delegate, AllowMultiple:=True, Inherited:=False)>
    Friend NotInheritable Class HCCCDDADAGOJDBJNHAIGDIMPKHDNMEAABALG
        Inherits Attribute

        Property Flag1 As Boolean

        Property Flag2 As Boolean

        Property Flag3 As Boolean

        Property Description As String
    End Class
End Namespace
