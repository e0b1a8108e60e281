' Groups a blast management form's plan-view and ring-view settings into one bindable object that
' raises PropertyChanged when either settings object is replaced. Each getter creates a default on
' first read, so it never returns Nothing. Clone makes a new instance and fills it through Load,
' which hands each source sub-object to this instance's own sub-object's Load.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

Public Class BlastManagementFormSettings
  Implements IBindableObject
  Implements ComponentModel.INotifyPropertyChanged

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  Public Sub OnPropertyChanged(str As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
  End Sub

  Private _PlanViewSettings As BlastManagementPlanViewSettings
  Public Const PI_PLAN_VIEW_SETTINGS As String = "PlanViewSettings"
  Public Property PlanViewSettings As BlastManagementPlanViewSettings
    Get
      ' The default is assigned through the setter, so the first read also raises PropertyChanged
      ' for this property.
      If _PlanViewSettings Is Nothing Then Me.PlanViewSettings = New BlastManagementPlanViewSettings
      Return _PlanViewSettings
    End Get
    Set(value As BlastManagementPlanViewSettings)
      ' Assigning an equal value raises no event.
      If Object.Equals(value, _PlanViewSettings) Then Return
      _PlanViewSettings = value
      OnPropertyChanged(PI_PLAN_VIEW_SETTINGS)
    End Set
  End Property

  Private _RingViewSettings As BlastManagementRingViewSettings
  Public Const PI_RING_VIEW_SETTINGS As String = "RingViewSettings"
  Public Property RingViewSettings As BlastManagementRingViewSettings
    Get
      If _RingViewSettings Is Nothing Then Me.RingViewSettings = New BlastManagementRingViewSettings
      Return _RingViewSettings
    End Get
    Set(value As BlastManagementRingViewSettings)
      If Object.Equals(value, _RingViewSettings) Then Return
      _RingViewSettings = value
      OnPropertyChanged(PI_RING_VIEW_SETTINGS)
    End Set
  End Property


  Public Function Clone() As BlastManagementFormSettings
    Dim retval As New BlastManagementFormSettings
    retval.Load(Me)
    Return retval
  End Function
  Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
    Return Clone()
  End Function

  Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
    Dim src = TryCast(item, BlastManagementFormSettings)
    ' Input of another type, or Nothing, leaves this instance unchanged.
    If src Is Nothing Then Return
    ' Reading the source's properties can create defaults on the source too.
    Me.PlanViewSettings.Load(src.PlanViewSettings)
    Me.RingViewSettings.Load(src.RingViewSettings)
  End Sub

End Class
