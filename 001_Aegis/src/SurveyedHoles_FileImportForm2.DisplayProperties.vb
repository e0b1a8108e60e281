' Holds the display settings of the surveyed-hole file import form as change-notifying properties
' and routes each change to the controls and stored settings it affects. Most setters skip equal
' values, raise a cancellable PropertyChanging, store the value and then raise PropertyChanged.
' OnFormPropertyChanged dispatches on the property name to a handler. The three error-threshold
' handlers push the value into their text box, persist it in _global.StringMap and redraw the
' grids, while the transformation settings regenerate the ring set. The form also answers the
' IParentForm members for its child forms.
Imports IREDES
Imports IREDES.IO
Imports IREDES.Extensions
Imports IREDES.Core
Imports Aegis.Common
Imports Aegis.Resources
Imports DevComponents.DotNetBar
Imports System.Globalization
Imports UUBase.Common.BindingList


Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Keys in _global.StringMap under which the colour and threshold handlers below persist their
    ''' values; each handler writes to one key.
    ''' </summary>
    Private plannedHoleColorKey As String
    Private surveyedHoleColorKey As String
    Private collarErrorKey As String
    Private toeErrorKey As String
    Private lengthErrorKey As String

    ''' <summary>
    ''' Backing colours whose ARGB values the colour handlers persist.
    ''' </summary>
    Private pCADPlannedHoleColor As Color
    Private pCADSurveyedHoleColor As Color

#Region "Properties"
    Private pCollarErrorThreshold As Double
    Public Property CollarErrorThreshold As Double
        Get
            Return pCollarErrorThreshold
        End Get
        Set(value As Double)
            ' A different value raises PropertyChanging first, and a listener that sets Cancel
            ' leaves the old value in place and suppresses PropertyChanged. For example, going
            ' from 0.5 to 0.75 passes (0.5, 0.75) to listeners, and PropertyChanged then carries
            ' the old 0.5 and the new 0.75.
            If pCollarErrorThreshold <> value Then
                Dim changingArgs As New CancelPropertyNotificationEventArgs("CollarErrorThreshold", pCollarErrorThreshold, value)
                RaiseEvent PropertyChanging(Me, changingArgs)
                If changingArgs.Cancel Then Return
                ' The old value is captured so PropertyChanged can report both values after the
                ' field is overwritten.
                Dim oldCollarErrorThreshold = pCollarErrorThreshold
                pCollarErrorThreshold = value
                RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs("CollarErrorThreshold", oldCollarErrorThreshold, pCollarErrorThreshold, Nothing))
            End If
        End Set
    End Property


    Private pToeErrorThreshold As Double
    Public Property ToeErrorThreshold As Double
        Get
            Return pToeErrorThreshold
        End Get
        Set(value As Double)
            ' Same cancellable pattern as CollarErrorThreshold. Doubles are compared exactly, so
            ' even a difference of 1e-9 notifies.
            If pToeErrorThreshold <> value Then
                Dim changingArgs As New CancelPropertyNotificationEventArgs("ToeErrorThreshold", pToeErrorThreshold, value)
                RaiseEvent PropertyChanging(Me, changingArgs)
                If changingArgs.Cancel Then Return
                Dim oldToeErrorThreshold = pToeErrorThreshold
                pToeErrorThreshold = value
                RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs("ToeErrorThreshold", oldToeErrorThreshold, pToeErrorThreshold, Nothing))
            End If
        End Set
    End Property

    Private pLengthErrorThreshold As Double
    Public Property LengthErrorThreshold As Double
        Get
            Return pLengthErrorThreshold
        End Get
        Set(value As Double)
            ' Same cancellable pattern as CollarErrorThreshold, with the same exact comparison of
            ' doubles.
            If pLengthErrorThreshold <> value Then
                Dim changingArgs As New CancelPropertyNotificationEventArgs("LengthErrorThreshold", pLengthErrorThreshold, value)
                RaiseEvent PropertyChanging(Me, changingArgs)
                If changingArgs.Cancel Then Return
                Dim oldLengthErrorThreshold = pLengthErrorThreshold
                pLengthErrorThreshold = value
                RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs("LengthErrorThreshold", oldLengthErrorThreshold, pLengthErrorThreshold, Nothing))
            End If
        End Set
    End Property

    Private pDisplayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return pDisplayBaseUnits
        End Get
        Set(value As Boolean)
            If pDisplayBaseUnits = value Then Return
            Dim changingArgs As New CancelPropertyNotificationEventArgs(NameOf(DisplayBaseUnits), pDisplayBaseUnits, value)
            RaiseEvent PropertyChanging(Me, changingArgs)
            If changingArgs.Cancel Then Return
            pDisplayBaseUnits = value
            ' Unlike the threshold properties, this notification carries only the name, so
            ' handlers must read the current value from the property.
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(NameOf(DisplayBaseUnits)))
        End Set
    End Property

    Private pTransformationType As Ring.Transformation
    Public Property TransformationType As Ring.Transformation
        Get
            Return pTransformationType
        End Get
        Set(value As Ring.Transformation)
            If pTransformationType <> value Then
                Dim changingArgs As New CancelPropertyNotificationEventArgs(NameOf(TransformationType), pTransformationType, value)
                RaiseEvent PropertyChanging(Me, changingArgs)
                If changingArgs.Cancel Then Return
                pTransformationType = value
                RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(NameOf(TransformationType)))
            End If
        End Set
    End Property

    Private pTransformationOrigin As OriginType
    Public Property TransformationOrigin As OriginType
        Get
            Return pTransformationOrigin
        End Get
        Set(value As OriginType)
            ' The early return on equal values behaves the same as the If blocks of the other
            ' setters.
            If pTransformationOrigin = value Then Return
            Dim changingArgs As New CancelPropertyNotificationEventArgs(NameOf(TransformationOrigin), pTransformationOrigin, value)
            RaiseEvent PropertyChanging(Me, changingArgs)
            If changingArgs.Cancel Then Return
            pTransformationOrigin = value
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(NameOf(TransformationOrigin)))
        End Set
    End Property

    Private pDrillHeight As Double
    Public Property DrillHeight As Double
        Get
            Return pDrillHeight
        End Get
        Set(value As Double)
            If pDrillHeight <> value Then
                Dim changingArgs As New CancelPropertyNotificationEventArgs(NameOf(DrillHeight), pDrillHeight, value)
                RaiseEvent PropertyChanging(Me, changingArgs)
                If changingArgs.Cancel Then Return
                pDrillHeight = value
                RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(NameOf(DrillHeight)))
            End If
        End Set
    End Property

    ''' <summary>
    ''' True for Charges and ChargesAndBlast; any other ChargingEnum value hides charges in the hole
    ''' layout.
    ''' </summary>
    Public ReadOnly Property AreChargesCoppied As Boolean
        Get
            Return pCopyCharges = SurveyedHoles_ManualImportForm2.ChargingEnum.Charges OrElse pCopyCharges = SurveyedHoles_ManualImportForm2.ChargingEnum.ChargesAndBlast
        End Get
    End Property

    Dim pCopyCharges As SurveyedHoles_ManualImportForm2.ChargingEnum
    Public Property CopyCharges As SurveyedHoles_ManualImportForm2.ChargingEnum
        Get
            Return pCopyCharges
        End Get
        Set(value As SurveyedHoles_ManualImportForm2.ChargingEnum)
            ' This setter raises no PropertyChanging, so the change cannot be cancelled. The
            ' layout's ShowCharges is updated before PropertyChanged, so listeners already see the
            ' layout matching the new value.
            If value <> pCopyCharges Then
                pCopyCharges = value
                HoleLayoutControl1.ShowCharges = AreChargesCoppied

                RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(NameOf(CopyCharges)))
            End If
        End Set
    End Property
#End Region

    Private Sub OnFormPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Only PropertyNotificationEventArgs are handled, because the handlers take that type;
        ' plain PropertyChangedEventArgs are ignored.
        Dim args = TryCast(e, PropertyNotificationEventArgs)
        If args Is Nothing Then Return

        Select Case e.PropertyName
            Case ""
                If Filenames IsNot Nothing Then
                    ' A single file shows its own name; several files show a count formatted into
                    ' the resource string.
                    TextBoxXFilename.Text = If(Filenames.Count = 1, Filenames.First(), String.Format(My.Resources.UI_Strings.str_href_link_files, Filenames.Count))
                End If
            Case ""
                OnCADPlannedHoleColorChanged(sender, args)
            Case ""
                OnCADSurveyedHoleColorChanged(sender, args)
            Case "CollarErrorThreshold"
                OnCollarErrorThresholdChanged(sender, args)
            Case "ToeErrorThreshold"
                OnToeErrorThresholdChanged(sender, args)
            Case "LengthErrorThreshold"
                OnLengthErrorThresholdChanged(sender, args)
            Case NameOf(DisplayBaseUnits)
                OnDisplayBaseUnitsChanged(sender, args)
            ' All three settings feed ring placement, so a change to any of them re-syncs the
            ' coordinate-type combo and rebuilds the ring set.
            Case NameOf(TransformationType), NameOf(TransformationOrigin), NameOf(DrillHeight)
                ComboBox_CoordType.SelectedItem = TransformationType
                GenerateRingSet()
            Case ""
                Rdo_ReferenceLine_CheckedChanged(sender, e)
            Case ""
                Rdo_DrillPivotHeight_CheckedChanged(sender, e)
        End Select
    End Sub

    Private Sub OnCADPlannedHoleColorChanged(sender As Object, e As PropertyNotificationEventArgs)
        ' The picker is written only when it differs, so a change that came from the picker itself
        ' is not pushed back. The colour is then persisted as its signed ARGB integer in text.
        If PlannedHoleColorPicker.SelectedColor <> CADPlannedHoleColor Then
            PlannedHoleColorPicker.SelectedColor = CADPlannedHoleColor
        End If
        _global.StringMap(plannedHoleColorKey) = CStr(pCADPlannedHoleColor.ToArgb())
    End Sub

    Private Sub OnCADSurveyedHoleColorChanged(sender As Object, e As PropertyNotificationEventArgs)
        ' Same steps as the planned-hole handler, for the surveyed-hole picker and key.
        If SurveyedHoleColorPicker.SelectedColor <> CADSurveyedHoleColor Then
            SurveyedHoleColorPicker.SelectedColor = CADSurveyedHoleColor
        End If
        _global.StringMap(surveyedHoleColorKey) = CStr(pCADSurveyedHoleColor.ToArgb())
    End Sub

    Private Sub OnCollarErrorThresholdChanged(sender As Object, e As PropertyNotificationEventArgs)
        Dim threshold As Double = CollarErrorThreshold
        ' The box is rewritten only when it is off by more than 0.001, so a value typed at finer
        ' precision is kept. For example, a box showing 2.0004 against a threshold of 2.0 is left
        ' alone, while 2.1 is replaced by 2.0.
        If Math.Abs(TxtB_CollarError.Value - threshold) > 0.001 Then
            TxtB_CollarError.Value = threshold
        End If
        ' Invariant culture keeps the stored text independent of the user's locale: 1.5 is stored
        ' as "1.5" even where a comma is the decimal separator.
        _global.StringMap(collarErrorKey) = CollarErrorThreshold.ToString(CultureInfo.InvariantCulture)
        ' Grids are reloaded before background colours are applied, so the colours land on the
        ' reloaded rows.
        reloadGrids()
        applyBackgroundColors()
    End Sub

    Private Sub OnToeErrorThresholdChanged(sender As Object, e As PropertyNotificationEventArgs)
        Dim threshold As Double = ToeErrorThreshold
        ' Same steps as the collar handler, for the toe threshold and its box.
        If Math.Abs(TxtB_ToeError.Value - threshold) > 0.001 Then
            TxtB_ToeError.Value = threshold
        End If
        _global.StringMap(toeErrorKey) = ToeErrorThreshold.ToString(CultureInfo.InvariantCulture)
        reloadGrids()
        applyBackgroundColors()
    End Sub

    Private Sub OnLengthErrorThresholdChanged(sender As Object, e As PropertyNotificationEventArgs)
        Dim threshold As Double = LengthErrorThreshold
        ' Same steps as the collar handler, for the length threshold and its box.
        If Math.Abs(TxtB_LengthError.Value - threshold) > 0.001 Then
            TxtB_LengthError.Value = threshold
        End If
        _global.StringMap(lengthErrorKey) = LengthErrorThreshold.ToString(CultureInfo.InvariantCulture)
        reloadGrids()
        applyBackgroundColors()
    End Sub

    Private Sub OnDisplayBaseUnitsChanged(sender As Object, e As PropertyNotificationEventArgs)
        ' Both grids, the four unit-aware text boxes and the hole layout get the same flag, and
        ' then the grids are reloaded; background colours are not reapplied here.
        StromaSuperGrid_Holes.DisplayBaseUnits = DisplayBaseUnits
        StromaSuperGrid_Rings.DisplayBaseUnits = DisplayBaseUnits
        TxtBx_DrillHeight.DisplayBaseUnits = DisplayBaseUnits
        TxtB_CollarError.DisplayBaseUnits = DisplayBaseUnits
        TxtB_ToeError.DisplayBaseUnits = DisplayBaseUnits
        TxtB_LengthError.DisplayBaseUnits = DisplayBaseUnits
        HoleLayoutControl1.DisplayBaseUnits = DisplayBaseUnits
        reloadGrids()
    End Sub
    Public ReadOnly Property BottomRight As Point Implements IParentForm.BottomRight
        Get
            ' Built from the form's Right and Bottom edges, that is, its location plus its size.
            Return New Point(MyBase.Right, MyBase.Bottom)
        End Get
    End Property

    Public Property ControlsEnabled As Boolean Implements IParentForm.ControlsEnabled

    Public Sub focus() Implements IParentForm.focus
        ' Implements IParentForm.focus by forwarding to the base Control.Focus.
        MyBase.Focus()
    End Sub

    Public Sub ShowChildForm(child As ChildFormSuperClass) Implements IParentForm.ShowChildForm
        ' Shows the child as owned by this form, so it stays above the form and closes with it.
        child.Show(Me)
    End Sub

    Public Sub Save() Implements IParentForm.Save
    End Sub

    ''' <summary>Where the surveyed rings are placed from: the ring set's reference line or the drill's pivot height.</summary>
    Public Enum OriginType
        ReferenceLine
        DrillHeight
    End Enum

    ''' <summary>The form's docking helper; the form holds one but asks nothing of it.</summary>
    Private Class DockingHelper
    End Class

End Class
