Imports UUBase.Common.Math.Units
Namespace Common.BindingComponents
''' <summary>
''' Keeps _valuelist in base units and shows it converted by Units unless DisplayBaseUnits is set.
''' Typed text is converted back to base units before the limits apply.
''' </summary>
<Global.System.ComponentModel.LicenseProvider(GetType(Global.CalteNor.My.Licensing.CustomLicenseProvider))> _
Public Class UnitNumericDelimitedTextbox
    Inherits CalteNor.Common.BindingComponents.NumericDelimitedTextBox
    Implements IUnitDisplay

    Private _valuelist As List(Of Double)

    ''' <summary>
    ''' This runs once per type before first use. LicenseManager.Validate throws when no license is
    ''' granted, so then no instance can be created.
    ''' </summary>
    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(UnitNumericDelimitedTextbox))
    End Sub

    ''' <summary>
    ''' Are we displaying base units, or units stored in Units?
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DisplayBaseUnits As Boolean Implements IUnitDisplay.DisplayBaseUnits
    ''' <summary>
    ''' If values are to be displayed in units different than the stored base units, this property holds
    ''' the appropriate conversion class. Otherwise, set it to Nothing.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Units As UnitConverter Implements IUnitDisplay.Units

    Public Overrides Property Value As Double Implements IUnitDisplay.Value
        Get
            Return Double.NaN
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    ''' <summary>
    ''' Compares the currently set Units versus the displayed units and updates the display as needed.
    ''' </summary>
    ''' <param name="is_baseunit">Indicates that the new units to set are base units.</param>
    ''' <remarks></remarks>
    Public Sub UpdateUnits(ByVal is_baseunit As Boolean) Implements IUnitDisplay.UpdateUnits
        ' The text is redrawn also when the flag is unchanged, so a new converter set in Units
        ' shows the values in its unit.
        If is_baseunit <> Me.DisplayBaseUnits Then  ' if currently displayed units are different from what we want to display
            Me.DisplayBaseUnits = is_baseunit
        End If
        Me.SetText()
    End Sub
    ''' <summary>
    ''' Returns ValueList in currently set units.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertedValues() As List(Of Double)
        Return ConverList(_valuelist)
    End Function
    ''' <summary>
    ''' Converts input list according to Units. If DisplayBaseUnits is set, converted values are in base 
    ''' units; otherwise in units set by Units.
    ''' </summary>
    ''' <param name="valuelist"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConverList(ByVal valuelist As List(Of Double)) As List(Of Double)
        ' When no conversion applies, the same list instance is returned, so callers can change
        ' the stored values through it.
        If Me.Units Is Nothing Then
            Return valuelist
        Else   ' Units are different from base units. Convert them.
            If Me.DisplayBaseUnits = True Then
                Return valuelist
            Else
                Dim newlist As New List(Of Double)
                For Each val As Double In valuelist
                    Dim new_val As Double = Units.ConvertFromBase(val)
                    newlist.Add(new_val)
                Next
                Return newlist
            End If
        End If
    End Function
    ''' <summary>
    ''' Reverses the process of ConvertList
    ''' </summary>
    ''' <param name="valuelist"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertListBack(ByVal valuelist As List(Of Double)) As List(Of Double)
        If Me.Units Is Nothing Then
            Return valuelist
        Else   ' Units are different from base units. Convert them.
            If Me.DisplayBaseUnits = True Then
                Return valuelist
            Else
                Dim newlist As New List(Of Double)
                For Each val As Double In valuelist
                    Dim new_val As Double = Units.ConvertToBase(val)
                    newlist.Add(new_val)
                Next
                Return newlist
            End If
        End If
    End Function

    ''' <summary>
    ''' Displays the stored values in the currently set units.
    ''' </summary>
    Private Sub UnitNumericDelimitedTextBox_Validated(sender As Object, e As System.EventArgs)
        Dim baseunit_list As List(Of Double) = ConverList(_valuelist)
        Me.Text = Me.ToDelimitedString(baseunit_list)
    End Sub

    ''' <summary>
    ''' Moves the validated list to base units and compares it against min and max. If valid, it becomes
    ''' the new _valuelist.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub ValidatingHandler(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim text As String
        Dim list As List(Of Double)
        Dim baseunitlist As List(Of Double)
        Dim validlist As List(Of Double)

        ' Text that fails the parse check is reset and validation is cancelled, which keeps focus
        ' in the box.
        If Me.ValidatingEventHandler.CancelValidatingEvent(Me.Text) = True Then
            Me.ResetTextBox()
            e.Cancel = True
            Exit Sub
        End If

        text = Me.Text
        list = Me.FromDelimitedString(text)
        ' Limits are applied to base-unit values, so the typed display values must be converted
        ' first.
        baseunitlist = ConvertListBack(list)
        validlist = New List(Of Double)
        ' Without a comparer, validlist stays empty and the stored list is not replaced.
        If Not Me.MinMaxCompare Is Nothing Then
            validlist = Me.MinMaxCompare.Compare(baseunitlist)
        End If
        If Not validlist Is Nothing Then
            ' An empty result keeps the previous list, so clearing the box never clears the stored
            ' values.
            If validlist.Count > 0 Then
                _valuelist = validlist  ' Text is valid. Store the new list of values.
            End If
        End If
    End Sub

    Protected Overrides Sub OnValidated(e As System.EventArgs)
        ' This redraws from the stored list, so rejected or unrounded input is replaced by the
        ' last accepted values.
        If Not Me.IsValidationByEnterForced Then
            Me.SetText()
        End If
        MyBase.OnValidated(e)
    End Sub

    Public Overrides Property ValueList As System.Collections.Generic.List(Of Double)
        Get
            Return Me._valuelist
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of Double))
            ' If this property is set, then the underlying values must have changed.
            ' Set the Text property accordingly.
            If Not Me._valuelist Is value Then
                ' The check above compares references. Changing the same list and assigning it
                ' again does not refresh the text.
                Me._valuelist = value
                Me.SetText()
            End If
        End Set
    End Property

    Public ReadOnly Property RoundedValues As System.Collections.Generic.List(Of Double)
        Get
            ' This rounds the base-unit values, not the displayed ones.
            Return Me.Round(_valuelist)
        End Get
    End Property

    Protected Overrides Sub SetText()
        ' If _valuelist is nothing, then create a new, empty list.
        If _valuelist Is Nothing Then _valuelist = New List(Of Double)

        Dim baseunit_list As List(Of Double) = ConverList(_valuelist)
        ' Only the displayed text is rounded. _valuelist keeps full precision.
        Me.Text = Me.ToDelimitedString(Me.Round(baseunit_list))
    End Sub

End Class
End Namespace
