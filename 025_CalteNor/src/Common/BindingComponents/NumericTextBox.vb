' A numeric text box that keeps a Double Value and its displayed Text in step. On validation, the
' text is parsed, passed through MinMaxCompare if one is set, and stored through Value, whose
' setter rewrites Text via Round. Infinite or NaN input, or text refused by CancelValidatingEvent,
' resets the box and cancels validation.
Imports System.ComponentModel

Imports UUBase.Common.Math

Namespace Common.BindingComponents
<LicenseProvider(GetType(DebuggingProtection_Provider))>
Public Class NumericTextBox

    Shared Sub New()
        ' The shared constructor validates the license once, before the first instance is created;
        ' a failed check throws here.
        LicenseManager.Validate(GetType(NumericTextBox))
    End Sub

#Region "Propertys"

#Region "Dependencyproperties..."

    Public Overloads Property MinMaxCompare As DoubleMinMaxComparer

    Public Overloads Property RoundingProvider As Rounding

    'NOTE: it's a normal property, cause this property is not needed in the VisualDesigner
    '...It will be used only from the coders.
    Public Overridable Overloads Property Value As Double
        Get
            Return m_value
        End Get
        Set(value As Double)
            m_value = value
            ' Text gets the rounded string, while m_value keeps the unrounded number.
            Me.Text = Round(value)
        End Set
    End Property
    Private m_value As Double

#End Region

#End Region

#Region "Methods..."

    Protected Overridable Sub ValidatingHandler(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Validating
        Dim dblValue As Double

        If Not ValidatingEventHandler.CancelValidatingEvent(Me.Text) Then
            dblValue = 0

            If Not Double.TryParse(Me.Text, dblValue) Then
                ' Unparsable text leaves Value unchanged and does not cancel validation, so the
                ' typed text stays as it is.
                Exit Sub
            End If

            ' Parsing can still produce infinity or NaN, so these results are rejected here.
            If Double.IsInfinity(dblValue) OrElse Double.IsNaN(dblValue) Then
                ResetTextBox()
                e.Cancel = True
                Exit Sub
            End If

            If Not MinMaxCompare Is Nothing Then dblValue = MinMaxCompare.Compare(dblValue)

            Value = dblValue
        Else
            ResetTextBox()
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Rounds the value, using the Rounding property.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overloads Function Round(ByVal value As Double) As String
        If Double.IsNaN(value) Then
            Return String.Empty
        End If

        If RoundingProvider Is Nothing Then
            ' Without a provider, the value's ToString is shown unchanged, so 2.345 stays "2.345".
            Return value.ToString
        End If

        ' Infinities skip the provider and return the framework's own infinity text.
        If Double.IsPositiveInfinity(value) Then
            Dim tmp = Double.PositiveInfinity
            Return tmp.ToString
        ElseIf Double.IsNegativeInfinity(value) Then
            Dim tmp = Double.NegativeInfinity
            Return tmp.ToString
        End If

        Return RoundingProvider.RoundToString(value)
    End Function

    ''' <summary>
    ''' Rounds the value, using the Rounding property.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Overloads Function Round(ByVal value As String) As String
        Dim roundValue As Double

        If Not Double.TryParse(value, roundValue) Then
            Return ""
        End If

        If RoundingProvider Is Nothing Then
            ' The input string is returned as given, not reformatted from the parsed number.
            Return value.ToString
        Else
            Return RoundingProvider.RoundToString(roundValue)
        End If
    End Function

#End Region

End Class
End Namespace
