' Edits a SequentialNamingConvention object through WinForms data bindings: assigning
' NamingConvention drops the old bindings and ties each text box, check box, number input and the
' origin combo to the matching property of the new object. Edits in the controls go straight back
' to the object as they are made. The show-leading-zeros check box switches the pad-digits input
' and its label on and off, both after binding and on each change. Listeners learn of a new object
' through PropertyChanged.
Imports System.ComponentModel
Imports UUBase.Common.Names

Public Class NamingConventionControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Property name passed with PropertyChanged when a different object is assigned.
    ''' </summary>
    Public Const PI_NAMINGCONVENTION As String = "NamingConvention"

#Region "Constructor"
#End Region

#Region "Properties"

    Private _NamingConvention As SequentialNamingConvention
    Public Property NamingConvention As SequentialNamingConvention
        Get
            Return _NamingConvention
        End Get
        Set(value As SequentialNamingConvention)
            ' This is a reference comparison, so assigning the same object again does no rebinding
            ' and raises no event.
            If _NamingConvention Is value Then Exit Property

            ' Old bindings go before the field changes, so the controls stop writing into the
            ' previous object.
            RemoveDataBindings()
            _NamingConvention = value
            If value IsNot Nothing Then
                SetupDataBindings()
            Else
                ' RemoveDataBindings leaves the combo bound, so it is cleared here when there is
                ' no object; SetupDataBindings clears it itself before rebinding.
                cbo_naming_convention.DataBindings.Clear()
            End If
            OnPropertyChanged(PI_NAMINGCONVENTION)
        End Set
    End Property

    Private Sub RemoveDataBindings()

        ' Clear all the binding data from the Naming Convention

        ' Other controls
        tb_prefix.DataBindings.Clear()
        tb_suffix.DataBindings.Clear()
        cb_show_leading_zeros.DataBindings.Clear()
        ii_pad_digits.DataBindings.Clear()

        cb_is_numeric.DataBindings.Clear()
        ii_starting_index.DataBindings.Clear()
        ii_increment.DataBindings.Clear()
        cb_reverse_order.DataBindings.Clear()

    End Sub

    Private Sub SetupDataBindings()

        cbo_naming_convention.Initialize(GetType(SequentialNamingConvention.RingNamingOriginPosition), SequentialNamingConvention.RingNamingOriginPosition.Left, 0)

        ' OnPropertyChanged writes each keystroke or click to the object at once, not on
        ' validation.
        tb_prefix.DataBindings.Add("Text", NamingConvention, "Prefix", False, DataSourceUpdateMode.OnPropertyChanged)
        tb_suffix.DataBindings.Add("Text", NamingConvention, "Suffix", False, DataSourceUpdateMode.OnPropertyChanged)
        cb_show_leading_zeros.DataBindings.Add("Checked", NamingConvention, "ShowLeadingZeroes", False, DataSourceUpdateMode.OnPropertyChanged)
        ii_pad_digits.DataBindings.Add("Value", NamingConvention, "DigitsToPadTo", False, DataSourceUpdateMode.OnPropertyChanged)

        cb_is_numeric.DataBindings.Add("Checked", NamingConvention, "IsNumeric", False, DataSourceUpdateMode.OnPropertyChanged)
        ii_starting_index.DataBindings.Add("Value", NamingConvention, "StartIndex", False, DataSourceUpdateMode.OnPropertyChanged)
        ii_increment.DataBindings.Add("Value", NamingConvention, "Increment", False, DataSourceUpdateMode.OnPropertyChanged)
        cb_reverse_order.DataBindings.Add("Checked", NamingConvention, "UseReverseOrder", False, DataSourceUpdateMode.OnPropertyChanged)

        cbo_naming_convention.DataBindings.Clear()
        cbo_naming_convention.DataBindings.Add("SelectedValue", NamingConvention, "RingNameOriginPosition", False, DataSourceUpdateMode.OnPropertyChanged)
        ' Binding may have changed the check box value, so the enabled state is synced here.
        onNamingConventionChanged()

    End Sub

#End Region

#Region "Methods"

    Private Sub onNamingConventionChanged()

        ' Pad digits only matter when leading zeros are shown.
        ii_pad_digits.Enabled = cb_show_leading_zeros.Checked
        lbl_pad_digits.Enabled = cb_show_leading_zeros.Checked

    End Sub
#End Region

#Region "Event Handlers"

    Private Sub cb_show_leading_zeros_CheckedChanged() Handles cb_show_leading_zeros.CheckedChanged

        onNamingConventionChanged()

    End Sub

#End Region

#Region "INotifiyPropertyChanged"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

End Class
