' Holds one project's display settings for the timing manager, blast management form, automatic
' behavior and the stope, charge, priming point and hole layout grids. Each getter creates a
' default child object on first read, so callers never see Nothing. Replacing a child through its
' setter raises PropertyChanged with the matching PI_ constant. Load copies values into the
' children this object already holds, Clone builds a new instance from each child's own Clone, and
' DefaultValue builds one with every child filled in up front.
Imports UUBase.Common.Core.Interfaces
Imports System.ComponentModel

Public Class ProjectDisplaySettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Each PI_ constant passed here equals the name of its property, so bindings that listen by
    ''' property name see the change.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Const PI_PLAN_VIEW_TIMING_DISPLAY_SETTINGS As String = "TimingManager"
    Private mTimingManagerSettings As TimingManagerSettings

    Public Property TimingManager As TimingManagerSettings
        Get
            ' The field is filled directly rather than through the setter, so this first read
            ' raises no PropertyChanged.
            If mTimingManagerSettings Is Nothing Then
                mTimingManagerSettings = TimingManagerSettings.DefaultValue
            End If
            Return mTimingManagerSettings
        End Get
        Set(value As TimingManagerSettings)
            ' Compares references, so assigning the instance already held raises nothing.
            ' Assigning Nothing is allowed and raises the event; the next read then creates a
            ' fresh default.
            If mTimingManagerSettings Is value Then Return
            mTimingManagerSettings = value
            OnPropertyChanged(PI_PLAN_VIEW_TIMING_DISPLAY_SETTINGS)
        End Set
    End Property

    Public Const PI_STOPE_LAYOUT_GRID_SETTINGS As String = "StopeLayoutGrid"
    Private mStopeLayoutGridSettings As StopeLayoutGrid_Settings

    Public Property StopeLayoutGrid As StopeLayoutGrid_Settings
        Get
            If mStopeLayoutGridSettings Is Nothing Then mStopeLayoutGridSettings = New StopeLayoutGrid_Settings
            Return mStopeLayoutGridSettings
        End Get
        Set(value As StopeLayoutGrid_Settings)
            If mStopeLayoutGridSettings Is value Then Return
            mStopeLayoutGridSettings = value
            OnPropertyChanged(PI_STOPE_LAYOUT_GRID_SETTINGS)
        End Set
    End Property


    Public Const PI_CHARGE_GRID_SETTINGS As String = "ChargeLayoutGrid"
    Private mChargeGridSettings As ChargeGridSettings
    Public Property ChargeLayoutGrid As ChargeGridSettings
        Get
            If mChargeGridSettings Is Nothing Then mChargeGridSettings = New ChargeGridSettings
            Return mChargeGridSettings
        End Get
        Set(value As ChargeGridSettings)
            If mChargeGridSettings Is value Then Return
            mChargeGridSettings = value
            OnPropertyChanged(PI_CHARGE_GRID_SETTINGS)
        End Set
    End Property

    Public Const PI_PRIMING_POINT_GRID_SETTINGS As String = "PrimingPointLayoutGrid"
    Private mPrimingPointsGridSettings As PrimingPointsGridSettings
    Public Property PrimingPointLayoutGrid As PrimingPointsGridSettings
        Get
            If mPrimingPointsGridSettings Is Nothing Then mPrimingPointsGridSettings = New PrimingPointsGridSettings
            Return mPrimingPointsGridSettings
        End Get
        Set(value As PrimingPointsGridSettings)
            If mPrimingPointsGridSettings Is value Then Return
            mPrimingPointsGridSettings = value
            OnPropertyChanged(PI_PRIMING_POINT_GRID_SETTINGS)
        End Set
    End Property

    Public Const PI_BLAST_MANAGEMENT_DISPLAY_SETTINGS As String = "BlastManagement"
    Private mBlastManagementFormSettings As BlastManagementFormSettings
    Public Property BlastManagement As BlastManagementFormSettings
        Get
            If mBlastManagementFormSettings Is Nothing Then mBlastManagementFormSettings = New BlastManagementFormSettings
            Return mBlastManagementFormSettings
        End Get
        Set(value As BlastManagementFormSettings)
            ' Exit Property here does the same as Return in the other setters.
            If mBlastManagementFormSettings Is value Then Exit Property
            mBlastManagementFormSettings = value
            OnPropertyChanged(PI_BLAST_MANAGEMENT_DISPLAY_SETTINGS)
        End Set
    End Property

    Public Const PI_AUTOMATIC_BEHAVIOR_SETTINGS As String = "AutomaticBehaviorSettings"
    Private mAutomaticBEhaviorSettings As AutomaticBehaviorSettings
    Public Property AutomaticBehaviorSettings As AutomaticBehaviorSettings
        Get
            ' Unlike TimingManager, the default goes through the setter, so the first read raises
            ' PropertyChanged for this property.
            If mAutomaticBEhaviorSettings Is Nothing Then Me.AutomaticBehaviorSettings = Aegis.AutomaticBehaviorSettings.DefaultValue()
            Return mAutomaticBEhaviorSettings
        End Get
        Set(value As AutomaticBehaviorSettings)
            ' Object.Equals returns True for the same reference or when both are Nothing, and
            ' otherwise uses the type's Equals. Because of that, an instance that is a different
            ' object but counts as equal is not stored and raises nothing.
            If Object.Equals(value, mAutomaticBEhaviorSettings) Then Return
            mAutomaticBEhaviorSettings = value
            OnPropertyChanged(PI_AUTOMATIC_BEHAVIOR_SETTINGS)
        End Set
    End Property
    Public Const PI_HOLE_LAYOUT_GRID As String = "HoleLayoutGrid"
    Private mHoleLayoutGrid As HoleGridDisplaySettings

    Public Property HoleLayoutGrid As HoleGridDisplaySettings
        Get
            ' As with AutomaticBehaviorSettings, the default goes through the setter, so the first
            ' read raises PropertyChanged.
            If mHoleLayoutGrid Is Nothing Then Me.HoleLayoutGrid = New HoleGridDisplaySettings

            Return mHoleLayoutGrid
        End Get
        Set(value As HoleGridDisplaySettings)
            If value Is mHoleLayoutGrid Then Return
            mHoleLayoutGrid = value
            OnPropertyChanged(PI_HOLE_LAYOUT_GRID)
        End Set
    End Property

    ''' <summary>
    ''' Copies values into the child objects this instance already holds instead of replacing them,
    ''' so objects bound to those children stay attached. No PropertyChanged is raised for this
    ''' object's own properties. If item is Nothing or not a ProjectDisplaySettings, the call does
    ''' nothing. The getters on both sides create defaults for empty children before the copy.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim otherProject = TryCast(item, ProjectDisplaySettings)
        If otherProject IsNot Nothing Then
            TimingManager.Load(otherProject.TimingManager)
            BlastManagement.Load(otherProject.BlastManagement)
            AutomaticBehaviorSettings.Load(otherProject.AutomaticBehaviorSettings)
            StopeLayoutGrid.Load(otherProject.StopeLayoutGrid)
            ChargeLayoutGrid.Load(otherProject.ChargeLayoutGrid)
            PrimingPointLayoutGrid.Load(otherProject.PrimingPointLayoutGrid)
            HoleLayoutGrid.Load(otherProject.HoleLayoutGrid)
        End If
    End Sub

    ''' <summary>
    ''' IBindableObject.Clone is exposed under a different name so the public Clone can return the
    ''' concrete type.
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As ProjectDisplaySettings
        ' The initializer assigns through the setters of a new instance whose fields start as
        ' Nothing. Each assignment raises PropertyChanged, but nothing can be subscribed to the
        ' new object yet.
        Return New ProjectDisplaySettings With _
        {
            .TimingManager = TimingManager.Clone,
            .BlastManagement = BlastManagement.Clone,
            .AutomaticBehaviorSettings = AutomaticBehaviorSettings.Clone,
            .StopeLayoutGrid = StopeLayoutGrid.Clone,
            .ChargeLayoutGrid = ChargeLayoutGrid.Clone,
            .PrimingPointLayoutGrid = PrimingPointLayoutGrid.Clone,
            .HoleLayoutGrid = HoleLayoutGrid.Clone
        }
    End Function

    Public Shared Function DefaultValue() As ProjectDisplaySettings
        ' Gives the same defaults the getters would create lazily, but sets all seven children at
        ' once.
        Return New ProjectDisplaySettings With _
        {
            .TimingManager = TimingManagerSettings.DefaultValue,
            .BlastManagement = New BlastManagementFormSettings,
            .ChargeLayoutGrid = New ChargeGridSettings,
            .HoleLayoutGrid = New HoleGridDisplaySettings,
            .AutomaticBehaviorSettings = Aegis.AutomaticBehaviorSettings.DefaultValue,
            .StopeLayoutGrid = New StopeLayoutGrid_Settings,
            .PrimingPointLayoutGrid = New PrimingPointsGridSettings
        }
    End Function

End Class
