Imports System.ComponentModel
Imports UUBase.Common.Math.Units
Imports CalteNor.Common.Databinding

Namespace DBAdmin.Calculators
    Public Class ModulusRockCalculatorForm
        Inherits ChildFormSuperClass
        Implements IBaseOrTargetUnit
        Implements INotifyPropertyChanged

        Private _unitList As List(Of IBaseOrTargetUnit)
        Private _bindingController As RecursiveDataBindingController
        Private _rock As UUBase.Common.Core.Rock
        ''' <summary>
        ''' Must stay equal to the property name passed to OnPropertyChanged.
        ''' </summary>
        Public Const PI_ROCK As String = "Rock"
        Public Property Rock As UUBase.Common.Core.Rock
            Get
                Return _rock
            End Get
            Set(value As UUBase.Common.Core.Rock)
                ' Reference comparison: assigning the same instance raises nothing, and edits made
                ' inside the current rock never notify.
                If _rock Is value Then Exit Property
                _rock = value
                OnPropertyChanged(NameOf(Rock))
            End Set
        End Property

        Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        Private _baseUnits As Boolean
        Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"
        Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
            Get
                Return _baseUnits
            End Get
            Set(ByVal value As Boolean)
                ' Unchanged values return early, so a bound view writing the same flag back cannot
                ' trigger another sync or event.
                If _baseUnits = value Then Return

                _baseUnits = value
                ' Children switch units before PropertyChanged fires, so bound views that react to
                ' the event already read values in the new units.
                SyncToBaseOrTargetUnit()
                OnPropertyChanged(NameOf(DisplayBaseUnits))
            End Set
        End Property
        'Sync all binding componets to the unit state
        Private Sub SyncToBaseOrTargetUnit()
            For Each unit In _unitList
                unit.DisplayBaseUnits = _baseUnits
            Next
        End Sub
#Region "INotifyPropertyChanged"
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
#End Region
    End Class
End Namespace
