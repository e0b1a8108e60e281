' NCalc function handler that evaluates every argument and joins their text without separators.
Imports NCalc

Namespace Reporting
    Public Module NCalcExtensions
        Public Sub Concat(args As FunctionArgs)
            Dim listOfStr As List(Of String) = args.Parameters.Select(Function(param) param.Evaluate().ToString).ToList
            args.Result = String.Join("", listOfStr)
        End Sub

    End Module
End Namespace
