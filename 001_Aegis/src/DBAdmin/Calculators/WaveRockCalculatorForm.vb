Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports CalteNor.Common.BindingComponents
Imports CalteNor.Common.Databinding


Namespace DBAdmin.Calculators

    ''' <summary>
    ''' Form for entering data for rock material.
    ''' </summary>
    Partial Public Class WaveRockCalculatorForm
        Inherits ChildFormSuperClass
        Implements IBaseOrTargetUnit
        Implements INotifyPropertyChanged


#Region "Variables"
        Private mvcUnitConvertersAndUnitNumericDisplayTextboxes As List(Of IBaseOrTargetUnit)

        Private mvcRecDataBindingController As RecursiveDataBindingController

        Private mvcRock As Rock

        ''' <summary>
        ''' The Rock property name
        ''' </summary>
        Public Const PI_ROCK As String = "Rock"

        Private mvbDisplayBaseUnits As Boolean

        ''' <summary>
        ''' The DisplayBaseUnits property name
        ''' </summary>
        Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"

#End Region

#Region "Properties"

        ''' <summary>
        '''  Variable for the Rock property.
        ''' </summary>
        Public Property Rock As Rock
            Get
                Return mvcRock
            End Get
            Set(value As Rock)
                ' This compares references, so assigning a different Rock with equal contents
                ' still raises the notice.
                If mvcRock Is value Then Exit Property

                mvcRock = value

                OnPropertyChanged(PI_ROCK)
            End Set
        End Property

#End Region

#Region "Methods - Private"

        Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
            ' The result is set before Close so the caller can read OK or Cancel once the form
            ' closes.
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

#End Region

#Region "Methods"

        Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
            Get
                Return mvbDisplayBaseUnits
            End Get
            Set(value As Boolean)
                ' Setting the current value again does nothing. It neither pushes to the controls
                ' nor raises a notice.
                If mvbDisplayBaseUnits = value Then Exit Property

                mvbDisplayBaseUnits = value
                ' The child controls are switched before the notice is raised, so listeners
                ' already see every value in the new units.
                UpdateDisplayBaseUnits()

                OnPropertyChanged(PI_DISPLAYBASEUNITS)
            End Set
        End Property

#Region "Methods - Private Methods - Update"

        ''' <summary>
        '''     Update Other Units Of Corresponding Value.
        ''' </summary>
        Private Sub UpdateDisplayBaseUnits()
            ' Only controls held in this list follow the form's unit setting. A textbox or
            ' converter left out of it keeps showing its old units.
            For Each mvcUnitConverterOrUnitTextBox As IBaseOrTargetUnit In mvcUnitConvertersAndUnitNumericDisplayTextboxes
                mvcUnitConverterOrUnitTextBox.DisplayBaseUnits = DisplayBaseUnits
            Next
        End Sub

#End Region

#End Region

        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


    End Class
End Namespace
