' Holds the bindable state of a drill rig editing form: the rig being edited, the tab caption and
' whether values show in base or target units. Each setter returns early when the value is
' unchanged; otherwise it stores the value and raises PropertyChanged with the property's name, so
' bound views refresh only on real changes. Changing the unit flag pushes it to each item in
' itBaseOrTargetColl, then refreshes the form's own unit-dependent properties.
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Imports CalteNor.Common

Namespace DBAdmin.Drill
Partial Public Class DrillForm2
    Inherits ChildFormSuperClass
    Implements Units.IBaseOrTargetUnit, ITabbedDocument, System.ComponentModel.INotifyPropertyChanged

#Region "Global Variables"
    Private itBaseOrTargetColl As List(Of Units.IBaseOrTargetUnit)
    Private workingDrillRig As UUBase.Common.Core.DrillRig
    Private _DocumentTabName As String
    Private _displayBaseUnits As Boolean
#End Region

#Region "IBaseOrTargetUnit Implementation"
    Public Property DrillRig As UUBase.Common.Core.DrillRig
        Get
            Return workingDrillRig
        End Get
        Set(ByVal value As UUBase.Common.Core.DrillRig)
            ' Is compares references, so assigning a different DrillRig object with identical data
            ' still raises the event.
            If workingDrillRig Is value Then Return
            workingDrillRig = value
            Me.OnPropertyChanged("DrillRig")
        End Set
    End Property

    Public Property DocumentTabName As String Implements ITabbedDocument.DocumentTabName
        Get
            Return _DocumentTabName
        End Get
        Set(value As String)
            ' String.Compare treats two Nothing values as equal, so clearing an already empty name
            ' returns early.
            If String.Compare(_DocumentTabName, value) = 0 Then Return
            _DocumentTabName = value
            ' The caption comes from the rig's name, not the new tab name, so DrillRig must be set
            ' before this setter runs.
            Me.Text = DrillRig.Name
            Me.OnPropertyChanged("DocumentTabName")
        End Set
    End Property


    Public Property DisplayBaseUnits As Boolean Implements Units.IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _displayBaseUnits
        End Get
        Set(ByVal value As Boolean)

            If _displayBaseUnits = value Then Exit Property
            _displayBaseUnits = value

            ' The collection must be created before this flag first changes.
            For Each itBaseOrTarget As Units.IBaseOrTargetUnit In itBaseOrTargetColl
                itBaseOrTarget.DisplayBaseUnits = _displayBaseUnits
            Next
            ' Children are updated first, so listeners notified next see consistent units.
            Me.UpdateFormPropertiesForSystemUnit()
            Me.OnPropertyChanged("DisplayBaseUnits")
        End Set
    End Property

    ' Create the OnPropertyChanged method to raise the event
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


#End Region

#Region "ITabbedDocument Implementation"
    Public ReadOnly Property AllowMultipleInstances As Boolean Implements ITabbedDocument.AllowMultipleInstances
        Get
            Return False
        End Get
    End Property

    Public Property DisplayItem As Object Implements ITabbedDocument.DisplayItem
#End Region

#Region "IS tab page"
    Private WithEvents UseFixedPivotsCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents FixedPivotsGroupbox As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents RemoveFixedPivotButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents AddFixedPivotButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents FixedPivotGrid As DevComponents.DotNetBar.SuperGrid.SuperGridControl
#End Region

End Class
End Namespace
