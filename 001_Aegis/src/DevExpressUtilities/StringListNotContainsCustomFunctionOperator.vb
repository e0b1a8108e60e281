Imports System.Linq
Imports System.Runtime.CompilerServices
Imports DevExpress.Data.Filtering
Imports calmeZo.GlobalResources

Namespace DevExpressUtilities
''' <summary>The filter function "does not contain" of the conditional style grids, the opposite of StringListContainsCustomFunctionOperator.</summary>
Public Class StringListNotContainsCustomFunctionOperator
	Inherits StringListContainsCustomFunctionOperator

	Public Shared Shadows ReadOnly FunctionName As String = "StringListNotContains"
	Public Shared Shadows ReadOnly Instance As New StringListNotContainsCustomFunctionOperator()

	<MethodImpl(MethodImplOptions.NoInlining)>
	Private Sub New()
	End Sub

	Public Overrides ReadOnly Property Description As String
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return Localizable.Common.str_filters_a_list_of_string_based_on_if_it_does_not
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return Localizable.Common.str_do_not_contain
		End Get
	End Property

	Public Overrides ReadOnly Property Name As String
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return FunctionName
		End Get
	End Property

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Shared Shadows Sub Register()
		' Registers only when nothing is registered under this name yet.
		If CriteriaOperator.GetCustomFunction(FunctionName) Is Nothing Then
			CriteriaOperator.RegisterCustomFunction(Instance)
		End If
	End Sub

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Shared Shadows Function UnRegister() As Boolean
		Return CriteriaOperator.UnregisterCustomFunction(Instance)
	End Function

	''' <summary>
	''' True when none of the values stands as a line of the list: each value alone is not contained.
	''' Too few or too many operands, or a null, empty or non-string one, give False, as for "contains".
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Overrides Function Evaluate(ParamArray operands As Object()) As Object
		If Not Me.IsValidOperandCount(operands.Count()) OrElse operands.Any(Function(x) x Is Nothing OrElse x.ToString() = String.Empty OrElse TypeOf (x) IsNot String) Then
			Return False
		End If
		Return operands.Skip(1).All(Function(x) Not CBool(MyBase.Evaluate(operands(0), x)))
	End Function

End Class
End Namespace
