' An input control built on DoubleUnitInput3 and bound to an AnnotatedDataSet. BaseValue shows the
' dataset's representative value, and on validation the entered value is written back through
' TrySetValue unless the dataset holds several values. The control's input is read-only whenever
' the user-set isInputReadOnly flag is on or the dataset has more than one value.
' EnableDisableButtons recomputes this after each dataset or flag change. The WithEvents handler
' follows property changes raised by the dataset itself, so updates made without reassigning
' Dataset still reach BaseValue.
Imports System.ComponentModel
Imports UUBase.Common.DataStructures

<LicenseProvider(GetType(a.ca))> _
Public Class DoubleUnitInputDataSet
    Inherits DoubleUnitInput3

#Region "Dataset"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Dataset As AnnotatedDataSet
        Get
            Return _dataset
        End Get
        Set(value As AnnotatedDataSet)
            If _dataset IsNot Nothing Then
                If _dataset.Equals(value) Then
                    Return
                End If
            End If
            _dataset = value

            ' A NaN representative value shows as 0. Assigning Nothing leaves BaseValue as it was
            ' but still refreshes the read-only state.
            If _dataset IsNot Nothing Then
                If Not Double.IsNaN(_dataset.RepresentativeValue) Then
                    BaseValue = _dataset.RepresentativeValue
                Else
                    BaseValue = 0
                End If
            End If
            EnableDisableButtons()
            OnPropertyChanged(c.bs.czy(1636))
            OnPropertyChanged(c.bs.czy(1640))
        End Set
    End Property

    Private WithEvents _dataset As AnnotatedDataSet

    Public Const PI_DATASET As String = "Dataset"

    Public ReadOnly Property DataSetHasMultipleValues As Boolean
        Get
            ' Empty and single-value datasets both give False, so only a dataset with two or more
            ' values locks the input.
            Return _dataset IsNot Nothing AndAlso _dataset.DataValues.Count > 1

        End Get
    End Property

    Public Const PI_DATASETHASMULTIPLEVALUES As String = "DataSetHasMultipleValues"

#Region "IsInputReadonly with disabled button"
    <DefaultValue(False)>
    Public Property isInputReadOnly As Boolean
        Get
            Return _isInputReadOnly
        End Get
        Set(value As Boolean)
            If _isInputReadOnly <> value Then

                _isInputReadOnly = value
                EnableDisableButtons()
                ' The push button follows only the user flag, not the multiple-values rule.
                PushButton.Enabled = Not _isInputReadOnly
            End If

        End Set
    End Property

    Private _isInputReadOnly As Boolean
#End Region

#End Region

#Region "Push button popup image"
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PushButtonImage As Image
        Get
            Return (PushButton.Image)
        End Get
        Private Set(value As Image)
            PushButton.Image = value
        End Set
    End Property

#End Region

#Region "Push button popup"

    ''' <summary>
    ''' Writes the entered value back to the dataset when it holds a single value
    ''' </summary>
    Public Sub ValueDoubleInput_Validating() Handles Me.Validating
        ' Writing back is skipped for multi-value datasets because the shown value is only their
        ' representative value.
        If _dataset IsNot Nothing AndAlso DataSetHasMultipleValues = False Then
            _dataset.TrySetValue(BaseValue)
        End If
    End Sub

#End Region

#Region "Updater"

    'In case the _DataSet is not set directly, or is quietly updated, this ensures the values track.
    Private Sub DatasetChange(e As Object, ByVal p As PropertyChangedEventArgs) Handles _dataset.PropertyChanged
        ' Unlike the Dataset setter, a NaN representative value is assigned here as it is, not
        ' replaced by 0.
        BaseValue = _dataset.RepresentativeValue
        EnableDisableButtons()
        OnPropertyChanged(c.bs.czy(1636))
    End Sub

    Private Sub EnableDisableButtons()
        ' The base control's read-only state is the OR of the user flag and the multiple-values
        ' rule, so either one alone locks the input.
        MyBase.IsInputReadOnly = isInputReadOnly OrElse DataSetHasMultipleValues
    End Sub

#End Region


End Class
