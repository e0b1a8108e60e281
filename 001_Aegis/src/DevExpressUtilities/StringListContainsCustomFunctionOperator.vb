' Adds a DevExpress criteria function that tests whether its first string operand holds every
' later operand as a line, ignoring case. The shared constructor fixes the function name and a
' single shared Instance. Register adds that Instance to CriteriaOperator's global registry unless
' a function with that name is already there, and UnRegister removes it. Once registered, the
' criteria engine checks operand counts and types through the display-attribute members and calls
' Evaluate, which always yields a Boolean.
Imports System.Linq
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports DevExpress.Data.Filtering
Imports System.Collections.Generic
Imports calmeZo.GlobalResources

Namespace DevExpressUtilities
Public Class StringListContainsCustomFunctionOperator
	Implements ICustomFunctionDisplayAttributes

	Public Shared ReadOnly FunctionName As String
	Public Shared ReadOnly Instance As StringListContainsCustomFunctionOperator
	<MethodImpl(MethodImplOptions.NoInlining)>
	Shared Sub New()
		' FunctionName is set before Instance, and Name returns this field, so the registered
		' function is looked up and exposed under this identifier.
		FunctionName = Nonlocalizable.Common.StringListContainFunctionIdentifier
		Instance = New StringListContainsCustomFunctionOperator()
	End Sub

	<MethodImpl(MethodImplOptions.NoInlining)>
	Protected Sub New()
	End Sub

	Public ReadOnly Property Category As FunctionCategory Implements ICustomFunctionDisplayAttributes.Category
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return FunctionCategory.Text
		End Get
	End Property

	Public Overridable ReadOnly Property Description As String Implements ICustomFunctionDisplayAttributes.Description
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return Localizable.Common.str_filters_a_list_of_string_based_on_if_it_contains
		End Get
	End Property

	Public ReadOnly Property MaxOperandCount As Integer Implements ICustomFunctionDisplayAttributes.MaxOperandCount
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			' With MinOperandCount this allows the first string plus one to nineteen values to
			' look for.
			Return 20
		End Get
	End Property

	Public ReadOnly Property MinOperandCount As Integer Implements ICustomFunctionDisplayAttributes.MinOperandCount
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return 2
		End Get
	End Property

	Public Overridable ReadOnly Property DisplayName As String Implements ICustomFunctionDisplayAttributes.DisplayName
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return Localizable.Common.str_contain
		End Get
	End Property

	Public ReadOnly Property Image As Object Implements ICustomFunctionDisplayAttributes.Image
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return Nonlocalizable.GUI.checkmark_16x16
		End Get
	End Property

	Public Overridable ReadOnly Property Name As String Implements ICustomFunctionDisplayAttributes.Name
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return FunctionName
		End Get
	End Property

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Shared Sub Register()
		' Lookup is by name only, so if another function already holds this name, nothing is
		' registered and the existing one stays.
		Dim function_op As ICustomFunctionOperator = CriteriaOperator.GetCustomFunction(FunctionName)
		If function_op Is Nothing Then
			CriteriaOperator.RegisterCustomFunction(Instance)
		End If
	End Sub

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Shared Function UnRegister() As Boolean
		Return CriteriaOperator.UnregisterCustomFunction(Instance)
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Function IsValidOperandCount(count As Integer) As Boolean Implements ICustomFunctionDisplayAttributes.IsValidOperandCount
		' Both bounds are inclusive: 2 and 20 pass, 1 and 21 fail.
		Return (count >= Me.MinOperandCount) AndAlso (count <= Me.MaxOperandCount)
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Function IsValidOperandType(operandIndex As Integer, operandCount As Integer, type As Type) As Boolean Implements ICustomFunctionDisplayAttributes.IsValidOperandType
		' Every operand position has to be String; operandIndex and operandCount are not
		' consulted.
		Return type Is GetType(String)
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Overridable Function Evaluate(ParamArray operands As Object()) As Object Implements ICustomFunctionDisplayAttributes.Evaluate
		Dim firstString As String
		' A wrong operand count yields False rather than an exception.
		If Not Me.IsValidOperandCount(operands.Count()) Then
			Return False
		End If
		'First parameter
		Dim parameters_set As Object = operands(0)
		' operands(0) is the text searched, and the rest are the values that must all be found in
		' it.
		Dim parameters As List(Of Object) = operands.Skip(1).ToList()


		' A null, empty or non-string operand anywhere, including the first, makes the whole
		' result False.
		If operands.Any(Function(x) x Is Nothing OrElse x.ToString() = String.Empty OrElse TypeOf (x) IsNot String) Then
			Return False
		End If

		firstString = parameters_set.ToString.ToLowerInvariant()
		' Each value is lowered and followed by Environment.NewLine before an ordinal Contains, so
		' it must be followed by a line break to count. On Windows, first "Red\r\nBlue\r\n" with
		' operand "blue" is True, but first "Red\r\nBlue" with "blue" is False.
		Return parameters.Where(Function(x) x IsNot Nothing).Select(Function(x) String.Format("{0}{1}", x.ToString().ToLowerInvariant(), Environment.NewLine)).All(Function(x) firstString.Contains(x))

	End Function

	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Function ResultType(ParamArray operands As Type()) As Type Implements ICustomFunctionDisplayAttributes.ResultType
		Return GetType(Boolean)
	End Function

End Class
End Namespace
