' Shows a list of doubles as editable text separated by semicolons. Assigning ValueList stores the
' list and rewrites the text through SetText, which rounds each value with the inherited
' RoundingProvider before joining. On validation, the base handler either rejects the text and
' resets the box, or the text goes through the optional MinMaxCompare and is parsed back into the
' stored list. Afterwards the text is rebuilt from that list, except when validation was forced by
' Enter.
Namespace Common.BindingComponents
    <System.ComponentModel.LicenseProvider(GetType(ComponentLicenseProvider))>
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Public Class NumericDelimitedTextBox
        Inherits NumericTextBox

#Region " Component Designer generated code "

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    If Not (components Is Nothing) Then
                        components.Dispose()
                    End If
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Required by the Component Designer
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub

#End Region

#Region " Property members "

        ''' <summary>
        ''' Splitting uses this constant, but joining writes the same semicolon as a literal, so
        ''' both must change together.
        ''' </summary>
        Private Const Delimiter As Char = ";"c

        Private _minMaxCompare As DoubleDelimitedMinMaxComparer
        Public Property MinMaxCompare() As DoubleDelimitedMinMaxComparer
            Get
                Return _minMaxCompare
            End Get
            Set(ByVal Value As DoubleDelimitedMinMaxComparer)
                _minMaxCompare = Value
            End Set
        End Property

        Private _values As List(Of Double)
        Public Overridable Property ValueList() As List(Of Double)
            Get
                Return _values
            End Get
            Set(ByVal value As List(Of Double))
                ' The check compares references, so assigning the same list instance again does
                ' not refresh the text, even if its contents were changed in place.
                If _values IsNot value Then
                    _values = value
                    SetText()
                End If
            End Set
        End Property

#End Region

#Region " Event handlers "

        Private Sub Objects_ValueList_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.Text = ToDelimitedString(_values)
        End Sub

        Protected Overrides Sub ValidatingHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

            If ValidatingEventHandler.CancelValidatingEvent(Me.Text) Then
                ' Reset the text
                ResetTextBox()

                ' Cancelling keeps focus in the box, so OnValidated and its SetText do not run for
                ' rejected text.
                e.Cancel = True
            Else
                ' Ensure the text is reflected in _values
                Dim tempText As String = Me.Text
                ' When set, Compare rewrites the raw text before parsing, so the stored list holds
                ' its output rather than what was typed.
                If MinMaxCompare IsNot Nothing Then
                    tempText = MinMaxCompare.Compare(tempText)
                End If

                ' Entries that do not parse are dropped, so "1.5;x;2" stores 1.5 and 2.
                _values = FromDelimitedString(tempText)
            End If
        End Sub

        Protected Overrides Sub OnValidated(ByVal e As EventArgs)
            ' Rewriting replaces what the user typed with the rounded form of the parsed list.
            If Not IsValidationByEnterForced Then
                SetText()
            End If

            MyBase.OnValidated(e)
        End Sub

#End Region

#Region " Methods "

        Protected Overridable Sub SetText()
            Me.Text = ToDelimitedString(Round(_values))
        End Sub

        Protected Overrides Function Round(ByVal value As String) As String
            If RoundingProvider Is Nothing Then Return value
            ' The value is parsed and joined again, so unparseable entries disappear from the
            ' returned text as well as being rounded.
            Dim values As List(Of Double) = FromDelimitedString(value)
            Return ToDelimitedString(Round(values))
        End Function

        Protected Overloads Function Round(values As List(Of Double)) As List(Of Double)
            If RoundingProvider Is Nothing Then Return values
            If values Is Nothing OrElse values.Count = 0 Then Return Nothing

            Dim result As New List(Of Double)
            For Each nextValue In values
                ' Infinite and NaN entries are removed rather than rounded, so the result can be
                ' shorter than the input.
                If Not Double.IsInfinity(nextValue) AndAlso Not Double.IsNaN(nextValue) Then result.Add(RoundingProvider.Round(nextValue))
            Next

            Return result
        End Function

        Protected Function ToDelimitedString(ByVal values As List(Of Double)) As String
            If values Is Nothing OrElse values.Count = 0 Then Return String.Empty

            Return String.Join(";"c, values)
        End Function

        Protected Function FromDelimitedString(ByVal values As String) As List(Of Double)
            ' Null or empty text yields Nothing rather than an empty list, and Round and
            ' ToDelimitedString both treat that as no values.
            If String.IsNullOrEmpty(values) Then Return Nothing
            Dim temp() As String = values.Split(Delimiter)
            If temp.Length = 0 Then Return New List(Of Double)
            Dim result As New List(Of Double)
            For Each element In temp
                Dim value As Double = Double.NaN

                If Double.TryParse(element, value) AndAlso Not Double.IsInfinity(value) AndAlso Not Double.IsNaN(value) Then
                    result.Add(value)
                End If
            Next
            Return result
        End Function

        Shared Sub New()
            ' This runs once before the type is first used, and LicenseManager.Validate throws
            ' when no license is granted.
            System.ComponentModel.LicenseManager.Validate(GetType(NumericDelimitedTextBox))
        End Sub
#End Region

    End Class
End Namespace
