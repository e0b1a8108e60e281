' Holds the display settings for a grid of holes: 23 per-column settings objects, a grid-wide
' units choice and a flag for prompting about manual edits. Changes to the flag and to Units raise
' PropertyChanged. A Units change that moves into or out of the column-specific mode also raises
' ColumnSpecificUnitsEnabledChanged. Load copies another instance into this one, and Clone is
' built on Load. The two LoadView methods apply fixed column-visibility presets.
Imports UUBase.Common.Core.Interfaces

Public Class HoleGridDisplaySettings
    Implements IBindableObject
    Implements IContainListOfColumnSettings
    
#Region " Property Changed "
    
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements IBindableObject.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        'In VB.NET it is enough just to raise the event, 
        'no need to check if it is nothing,
        'as the compiler does it automatically when the event is being raised. In C# it is necessary
        'to check for nothing before raising an event.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' The column properties are read-only references, so Load copies values into the existing
    ''' objects instead of swapping them. Each kind of column uses one of three settings types:
    ''' decimal with unit, plain decimal, or basic.
    ''' </summary>
    Public ReadOnly Property ApperentRotationColumnSettings As DecimalColumnDisplaySettings
    Public ReadOnly Property AngleFromHorizontalSettings As DecimalColumnDisplaySettings
    Public ReadOnly Property CollarOffsetColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property BreakthroughColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property CollarSpacingNextColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property CollarSpacingPreviousColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property DiameterColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property HorizontalPivotOffsetColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property LengthColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property RodCountColumnSettings As DecimalColumnDisplaySettings
    Public ReadOnly Property ToeOffsetColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property ToeSpacingNextColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property ToeSpacingPreviousColumnSettings As DecimalUnitColumnDisplaySettings
    Public ReadOnly Property OrderNumberColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property AzimuthColumnSettings As DecimalColumnDisplaySettings
    Public ReadOnly Property RotationColumnSettings As DecimalColumnDisplaySettings
    Public ReadOnly Property TiltColumnSettings As DecimalColumnDisplaySettings
    Public ReadOnly Property StatusColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property CommentColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property IDColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property PrimingPointCountColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property ChargeCountColumnSettings As BasicColumnDisplaySettings
    Public ReadOnly Property ExplosiveWeightColumnSettings As DecimalUnitColumnDisplaySettings

    ''' <summary>
    ''' IContainListOfColumnSettings implimentation interface for unit selection on the datagrid
    ''' </summary>
    Public ReadOnly Property ColumnSettings As List(Of BasicColumnDisplaySettings) Implements IContainListOfColumnSettings.ColumnSettings
        Get
            ' The getter returns the field itself, so every caller shares and can change the same
            ' list instance.
            Return lcsColumnSettings
        End Get
    End Property


    ''' <summary>
    ''' IContainListOfColumnSettings implimentation interface for unit selection on the datagrid
    ''' </summary>
    Public Property Units As CalteNor.AwesomeGridEnumerations.GridUnits Implements IContainListOfColumnSettings.Units
        Get
            Return luGridUnits
        End Get
        Set(value As CalteNor.AwesomeGridEnumerations.GridUnits)
            ' Assigning the current value again returns before any event is raised.
            If luGridUnits <> value Then
                ' This is captured before the field changes because ColumnSpecificUnitsEnabled is
                ' computed from luGridUnits. Reading it afterwards would always match the new
                ' value and hide the transition.
                Dim previousValue = Me.ColumnSpecificUnitsEnabled
                luGridUnits = value
                ' PropertyChanged for Units always fires before any
                ' ColumnSpecificUnitsEnabledChanged. Listeners to the second event therefore
                ' already see the new Units.
                OnPropertyChanged(NameOf(Units))

                ' Suppose Units moves from ColumnSpecific to another value. The flag goes from
                ' True to False, so both events fire. A move between two values that are not
                ' ColumnSpecific raises only PropertyChanged.
                If previousValue <> Me.ColumnSpecificUnitsEnabled Then
                    RaiseEvent ColumnSpecificUnitsEnabledChanged(Me)
                End If

            End If
        End Set
    End Property


    ''' <summary>
    ''' IContainListOfColumnSettings implimentation interface for unit selection on the datagrid
    ''' </summary>
    Public ReadOnly Property ColumnSpecificUnitsEnabled As Boolean Implements IContainListOfColumnSettings.ColumnSpecificUnitsEnabled
        Get
            ' This flag has no field of its own. It is derived on every read from the current
            ' Units.
            Return Me.Units = CalteNor.AwesomeGridEnumerations.GridUnits.ColumnSpecific
        End Get
    End Property


    ''' <summary>
    ''' IContainListOfColumnSettings implimentation interface for unit selection on the datagrid
    ''' </summary>
    Public Event ColumnSpecificUnitsEnabledChanged(ByVal sender As Object) Implements IContainListOfColumnSettings.ColumnSpecificUnitsEnabledChanged

    Public Property PromptToKeepManualEdits As Boolean
        Get
            ' This is the backing field ldlPromptToKeepManualEdits, and it only changes through
            ' this property's setter.
            Return ldlPromptToKeepManualEdits
        End Get

        Set(value As Boolean)
            ' The setter raises PropertyChanged only when the value actually changes.
            If ldlPromptToKeepManualEdits <> value Then
                ldlPromptToKeepManualEdits = value
                OnPropertyChanged(NameOf(PromptToKeepManualEdits))
            End If
        End Set
    End Property

#End Region

#Region "Stored Settings"

    Public Const PI_UNITS = "Units"
    Public Const PI_PROMPT_USER_AFTER_CHANGES = "PromptUserToAcceptEveryChange"

    ''' <summary>
    ''' These fields back ColumnSettings, Units and PromptToKeepManualEdits. Code in this class
    ''' writes them only through the property setters.
    ''' </summary>
    Private lcsColumnSettings As List(Of BasicColumnDisplaySettings)
    Private luGridUnits As CalteNor.AwesomeGridEnumerations.GridUnits
    Private ldlPromptToKeepManualEdits As Boolean


#End Region


#Region "Methods"

    ''' <summary>
    ''' Each of the 23 column settings is copied through its own Load call. A newly added column
    ''' needs a line here as well, or Load and Clone will leave it at this instance's current
    ''' values.
    ''' </summary>
    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load

        ' An argument that is not a HoleGridDisplaySettings is ignored silently and leaves every
        ' setting unchanged.
        Dim hgdss = TryCast(settings, HoleGridDisplaySettings)
        If hgdss IsNot Nothing Then 'Even if it is nothing, we don't need to throw here. In the future something may not load
            ' The public setters are used here instead of the fields, so subscribers of this
            ' instance get PropertyChanged and ColumnSpecificUnitsEnabledChanged for each value
            ' that differs.
            PromptToKeepManualEdits = hgdss.PromptToKeepManualEdits
            Me.Units = hgdss.Units

            ' Values are copied into the existing column objects, so outside references to them
            ' stay valid after a load.
            Me.ApperentRotationColumnSettings.Load(hgdss.ApperentRotationColumnSettings)
            Me.CollarOffsetColumnSettings.Load(hgdss.CollarOffsetColumnSettings)
            Me.BreakthroughColumnSettings.Load(hgdss.BreakthroughColumnSettings)
            Me.CollarSpacingNextColumnSettings.Load(hgdss.CollarSpacingNextColumnSettings)
            Me.CollarSpacingPreviousColumnSettings.Load(hgdss.CollarSpacingPreviousColumnSettings)
            Me.DiameterColumnSettings.Load(hgdss.DiameterColumnSettings)
            Me.HorizontalPivotOffsetColumnSettings.Load(hgdss.HorizontalPivotOffsetColumnSettings)
            Me.LengthColumnSettings.Load(hgdss.LengthColumnSettings)
            Me.RodCountColumnSettings.Load(hgdss.RodCountColumnSettings)
            Me.ToeOffsetColumnSettings.Load(hgdss.ToeOffsetColumnSettings)
            Me.ToeSpacingNextColumnSettings.Load(hgdss.ToeSpacingNextColumnSettings)
            Me.ExplosiveWeightColumnSettings.Load(hgdss.ExplosiveWeightColumnSettings)
            Me.ToeSpacingPreviousColumnSettings.Load(hgdss.ToeSpacingPreviousColumnSettings)
            Me.OrderNumberColumnSettings.Load(hgdss.OrderNumberColumnSettings)
            Me.AzimuthColumnSettings.Load(hgdss.AzimuthColumnSettings)


            Me.RotationColumnSettings.Load(hgdss.RotationColumnSettings)
            Me.TiltColumnSettings.Load(hgdss.TiltColumnSettings)
            Me.StatusColumnSettings.Load(hgdss.StatusColumnSettings)
            Me.CommentColumnSettings.Load(hgdss.CommentColumnSettings)

            Me.PrimingPointCountColumnSettings.Load(hgdss.PrimingPointCountColumnSettings)
            Me.ChargeCountColumnSettings.Load(hgdss.ChargeCountColumnSettings)

            Me.AngleFromHorizontalSettings.Load(hgdss.AngleFromHorizontalSettings)
            Me.IDColumnSettings.Load(hgdss.IDColumnSettings)
        End If

    End Sub

    ''' <summary>
    ''' Creates a copy of this class and returns it.
    ''' </summary>
    Public Function BindableObjectClone() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        ' This delegates to the typed Clone, so both the interface path and the direct path
        ' produce the same copy.
        Return Clone()
    End Function

    Public Function Clone() As HoleGridDisplaySettings
        ' The copy starts as a fresh instance with no subscribers, so the events raised while it
        ' loads reach no one.
        Dim newClass As New HoleGridDisplaySettings
        ' The copy is only as complete as Load is. Units and PromptToKeepManualEdits are copied
        ' along with the 23 column settings, but the ColumnSettings list reference is not.
        newClass.Load(Me)
        Return newClass
    End Function


    ''' <summary>
    ''' Sets up a best fit settings for the grid given our current column settings
    ''' </summary>
    Public Sub LoadView_Basic()

        ' This preset changes only Visible. Units, the prompt flag and all other column properties
        ' keep their values.
        ApperentRotationColumnSettings.Visible = False
        CollarOffsetColumnSettings.Visible = False
        BreakthroughColumnSettings.Visible = False
        CollarSpacingNextColumnSettings.Visible = False
        CollarSpacingPreviousColumnSettings.Visible = False
        ' After this preset, exactly 7 of the 23 columns are visible: Diameter, Length, Rotation,
        ' Status, Comment, AngleFromHorizontal and ID.
        DiameterColumnSettings.Visible = True
        HorizontalPivotOffsetColumnSettings.Visible = False
        LengthColumnSettings.Visible = True
        ToeOffsetColumnSettings.Visible = False
        ToeSpacingNextColumnSettings.Visible = False
        ExplosiveWeightColumnSettings.Visible = False
        ToeSpacingPreviousColumnSettings.Visible = False

        OrderNumberColumnSettings.Visible = False
        AzimuthColumnSettings.Visible = False

        ' Rotation stays visible while ApperentRotation and Tilt are hidden.
        RotationColumnSettings.Visible = True
        TiltColumnSettings.Visible = False

        'Defaults
        StatusColumnSettings.Visible = True
        CommentColumnSettings.Visible = True
        AngleFromHorizontalSettings.Visible = True
        IDColumnSettings.Visible = True

        ' The count columns for charges, priming points and rods are all hidden in this preset.
        ChargeCountColumnSettings.Visible = False
        PrimingPointCountColumnSettings.Visible = False

        RodCountColumnSettings.Visible = False

    End Sub


    ''' <summary>
    ''' Sets up a best fit settings for the grid given our current column settings
    ''' </summary>
    Public Sub LoadView_All()

        ' This preset sets every one of the 23 columns visible. Like LoadView_Basic, it leaves
        ' Units and the other column properties untouched.
        ApperentRotationColumnSettings.Visible = True
        CollarOffsetColumnSettings.Visible = True
        BreakthroughColumnSettings.Visible = True
        CollarSpacingNextColumnSettings.Visible = True
        CollarSpacingPreviousColumnSettings.Visible = True
        DiameterColumnSettings.Visible = True
        HorizontalPivotOffsetColumnSettings.Visible = True
        LengthColumnSettings.Visible = True
        ToeOffsetColumnSettings.Visible = True
        ToeSpacingNextColumnSettings.Visible = True
        ExplosiveWeightColumnSettings.Visible = True
        ToeSpacingPreviousColumnSettings.Visible = True
        OrderNumberColumnSettings.Visible = True
        AzimuthColumnSettings.Visible = True


        RotationColumnSettings.Visible = True
        TiltColumnSettings.Visible = True
        StatusColumnSettings.Visible = True
        CommentColumnSettings.Visible = True
        AngleFromHorizontalSettings.Visible = True
        IDColumnSettings.Visible = True


        ' Charge count, priming point count and rod count are the last columns switched on, which
        ' completes the full set of 23.
        ChargeCountColumnSettings.Visible = True

        PrimingPointCountColumnSettings.Visible = True
        RodCountColumnSettings.Visible = True

    End Sub


#End Region

End Class
