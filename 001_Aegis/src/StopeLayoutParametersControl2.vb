' A Windows Forms control that edits a StopeLayoutParameters model and keeps its textboxes and the
' model in step in both directions. Assigning StopeLayoutParameters rebinds the recursive
' data-binding controller, subscribes to the model's PropertyChanged, copies the drill rig's dump
' angular convention into both dump textboxes, and refreshes the dump and azimuth displays. Later
' model changes come back through appliedDataModel_PropertyChanged. User edits go to the model
' through the Validated handlers, which convert dump angles to the model's dump radians and
' azimuths to the model's degrees. The flip-look checkbox changes only how azimuths are shown and
' entered: the display is offset from the stored value by 180 degrees.
Imports CalteNor.Common.Databinding
Imports UUBase.RingGeneration
Imports UUBase.Common.Classes
Imports CalteNor.Common.BindingComponents
Imports System.ComponentModel
Imports UUBase.DrillRig

Public Class StopeLayoutParametersControl2
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Receives the current model as BoundObject in the StopeLayoutParameters setter, which
    ''' dereferences it, so it must be assigned before a model is set.
    ''' </summary>
    Private recursiveDataBindingController As RecursiveDataBindingController

    Private displayBaseUnitsBacking As Boolean

    ''' <summary>
    ''' Both identifier constants equal their property names, so listeners can compare
    ''' PropertyChangedEventArgs.PropertyName against them.
    ''' </summary>
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = NameOf(DisplayBaseUnits)


    Public Property DisplayBaseUnits As Boolean
        Set(value As Boolean)
            ' The value goes to the three unit textboxes, and PropertyChanged is raised only on a
            ' real change, so setting the same value twice does nothing.
            If displayBaseUnitsBacking <> value Then
                displayBaseUnitsBacking = value
                burdenUnitNumericDisplayTextbox.DisplayBaseUnits = displayBaseUnitsBacking
                startOffsetUnitNumericDisplayTextbox.DisplayBaseUnits = displayBaseUnitsBacking
                endOffsetUnitNumericDisplayTextbox.DisplayBaseUnits = displayBaseUnitsBacking

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DisplayBaseUnits)))
            End If

        End Set
        Get
            Return displayBaseUnitsBacking
        End Get
    End Property

    Public Const STOPE_LAYOUT_PARAMETERS_PROPERTY_IDENTIFIER As String = NameOf(StopeLayoutParameters)

    Private _StopeLayoutParametersBacking As StopeLayoutParameters

    ''' <summary>
    ''' Hidden keeps the designer from writing the model into generated initialisation code; it is
    ''' assigned at run time.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property StopeLayoutParameters As StopeLayoutParameters
        Set(value As StopeLayoutParameters)
            ' The setter reads value.DrillRig and subscribes to value without a null check, so the
            ' value must not be Nothing.
            If Not _StopeLayoutParametersBacking Is value Then
                ' The old model is unsubscribed first, so its later changes no longer reach this
                ' control's textboxes.
                If Not _StopeLayoutParametersBacking Is Nothing Then
                    RemoveHandler _StopeLayoutParametersBacking.PropertyChanged, AddressOf appliedDataModel_PropertyChanged
                End If
                _StopeLayoutParametersBacking = value
                AddHandler _StopeLayoutParametersBacking.PropertyChanged, AddressOf appliedDataModel_PropertyChanged
                Me.recursiveDataBindingController.BoundObject = _StopeLayoutParametersBacking
                ' Without a drill rig, the textboxes keep whatever angular convention they already
                ' had.
                If Not _StopeLayoutParametersBacking.DrillRig Is Nothing Then
                    StartDumpTextbox.AngularConvention = _StopeLayoutParametersBacking.DrillRig.DumpAngularConvention
                    EndDumpTextbox.AngularConvention = _StopeLayoutParametersBacking.DrillRig.DumpAngularConvention
                End If
                ' Refreshing after the convention is set makes the dump textboxes show the new
                ' model's angles in that convention.
                updateDumpUI()
                updateAzimuthUI()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(STOPE_LAYOUT_PARAMETERS_PROPERTY_IDENTIFIER))
            End If

        End Set
        Get
            Return _StopeLayoutParametersBacking
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Private Sub updateUseLimitUI(ByVal sender As Object, ByVal e As EventArgs) Handles useRingLimitCheckBox.CheckedChanged
        Me.ringLimitIntegerTextBox.Enabled = Me.useRingLimitCheckBox.Checked

    End Sub

    ''' <summary>
    ''' The handler is detached while it refreshes the textboxes and reattached at the end. Model
    ''' changes raised during the refresh therefore don't call it again.
    ''' </summary>
    Private Sub appliedDataModel_PropertyChanged(sender As Object, dataModelEventHandler As PropertyChangedEventArgs)
        '
        'this is a little hacky but it will do for now (21/09/2022)
        '
        RemoveHandler _StopeLayoutParametersBacking.PropertyChanged, AddressOf appliedDataModel_PropertyChanged

        ' The panel refreshes the dump textboxes for dump or drill rig changes and the azimuth
        ' textboxes for azimuth changes on the model.
        If String.Compare(dataModelEventHandler.PropertyName, NameOf(StopeLayoutParameters.StartDump)) = 0 OrElse
           String.Compare(dataModelEventHandler.PropertyName, NameOf(StopeLayoutParameters.EndDump)) = 0 OrElse
           String.Compare(dataModelEventHandler.PropertyName, NameOf(StopeLayoutParameters.DrillRig)) = 0 Then
            ' The getter returns the same backing object, so this check guards the DrillRig reads
            ' below.
            If Not StopeLayoutParameters.DrillRig Is Nothing Then
                StartDumpTextbox.AngularConvention = _StopeLayoutParametersBacking.DrillRig.DumpAngularConvention
                EndDumpTextbox.AngularConvention = _StopeLayoutParametersBacking.DrillRig.DumpAngularConvention
            End If
            updateDumpUI()

        End If

        ' Start and end azimuth changes refresh both azimuth textboxes together, applying the
        ' current flip-look state.
        If String.Compare(dataModelEventHandler.PropertyName, NameOf(StopeLayoutParameters.StartAzimuthDegrees)) = 0 OrElse
           String.Compare(dataModelEventHandler.PropertyName, NameOf(StopeLayoutParameters.EndAzimuthDegrees)) = 0 Then
            updateAzimuthUI()

        End If

        AddHandler _StopeLayoutParametersBacking.PropertyChanged, AddressOf appliedDataModel_PropertyChanged

    End Sub

    Private Sub StartDumpTextbox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartDumpTextbox.Validated

        ' The textbox holds a rotation angle in radians in its own angular convention. The model
        ' stores dump radians, so the value is converted before it is written.
        Dim dumpRadians = CType(StartDumpTextbox.AngularConvention, AngularConverter).ConvertRotationRadianToDumpRadian(StartDumpTextbox.Value)
        StopeLayoutParameters.StartDump = dumpRadians

    End Sub

    Private Sub EndDumpTextbox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndDumpTextbox.Validated


        Dim dumpRadians = CType(EndDumpTextbox.AngularConvention, AngularConverter).ConvertRotationRadianToDumpRadian(EndDumpTextbox.Value)
        StopeLayoutParameters.EndDump = dumpRadians

    End Sub

    Private Sub updateDumpUI()

        ' Both values use the start textbox's converter. This is valid because every place that
        ' sets a convention sets both dump textboxes to the same one.
        Dim activeAngularConverter As AngularConverter = StartDumpTextbox.AngularConvention
        Dim startRotationRadians As Double = activeAngularConverter.ConvertDumpRadiansToRotationRadians(_StopeLayoutParametersBacking.StartDump)

        StartDumpTextbox.Value = startRotationRadians
        Dim endRotationRadians As Double = activeAngularConverter.ConvertDumpRadiansToRotationRadians(_StopeLayoutParametersBacking.EndDump)

        EndDumpTextbox.Value = endRotationRadians


    End Sub

    Private Sub flipLookCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles flipLookCheckBox.CheckedChanged

        updateAzimuthUI()

    End Sub

    Private Sub EndAzimuthTextbox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndAzimuthAngleTextbox.Validated


        ' VB Mod on Double keeps the sign of the dividend. Entering 370 gives 10, and entering -30
        ' stays -30. The normalised value is written back to the textbox before any flip.
        Dim azimuth As Double = EndAzimuthAngleTextbox.Value Mod 360
        EndAzimuthAngleTextbox.Value = azimuth
        ' With flip look on, the stored value is the shown value plus 180. For example, 10 shown
        ' is stored as 190, and updateAzimuthUI turns 190 back into (190+180) Mod 360 = 10.
        If Me.flipLookCheckBox.Checked Then
            azimuth = (azimuth + 180) Mod 360
        End If
        Me._StopeLayoutParametersBacking.EndAzimuthDegrees = azimuth
    End Sub

    Private Sub StartAzimuthTextbox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartAzimuthAngleTextbox.Validated

        Dim azimuth As Double = StartAzimuthAngleTextbox.Value Mod 360
        StartAzimuthAngleTextbox.Value = azimuth
        If Me.flipLookCheckBox.Checked Then
            azimuth = (azimuth + 180) Mod 360

        End If
        Me._StopeLayoutParametersBacking.StartAzimuthDegrees = azimuth

    End Sub


    Private Sub updateAzimuthUI()

        Dim startDegrees As Double
        Dim endDegrees As Double

        '
        'flip look affects azimuth textboxes.
        '
        If Me.flipLookCheckBox.Checked Then
            ' This is the inverse of the shift applied on validation, so toggling flip look
            ' changes only the displayed angles and never the model.
            startDegrees = (Me._StopeLayoutParametersBacking.StartAzimuthDegrees + 180) Mod 360
            endDegrees = (Me._StopeLayoutParametersBacking.EndAzimuthDegrees + 180) Mod 360

        Else
            startDegrees = Me._StopeLayoutParametersBacking.StartAzimuthDegrees
            endDegrees = Me._StopeLayoutParametersBacking.EndAzimuthDegrees

        End If

        StartAzimuthAngleTextbox.Value = startDegrees

        EndAzimuthAngleTextbox.Value = endDegrees

    End Sub

    Private Sub PlaceRingsPerpendicularCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PlaceRingsPerpendicularCheckBox.CheckedChanged
        ' When checked, the azimuth textboxes are disabled. The flag is written straight to the
        ' model, which must already be set.
        Me.StartAzimuthAngleTextbox.Enabled = Not Me.PlaceRingsPerpendicularCheckBox.Checked
        Me.EndAzimuthAngleTextbox.Enabled = Not Me.PlaceRingsPerpendicularCheckBox.Checked
        Me._StopeLayoutParametersBacking.PlaceRingsPerpendicular = PlaceRingsPerpendicularCheckBox.Checked
    End Sub

    ''' <summary>
    ''' Despite its name, this sets Visible rather than Enabled, so it shows or hides these labels,
    ''' textboxes and checkboxes as a group.
    ''' </summary>
    Public Sub ToggleRelevantPlaneCopyControlsEnabled(ByVal enabled As Boolean)
        Me.PictureBox7.Visible = enabled
        Me.toeSpacingLabel.Visible = enabled
        Me.burdenUnitNumericDisplayTextbox.Visible = enabled
        Me.Label1.Visible = enabled
        Me.startOffsetUnitNumericDisplayTextbox.Visible = enabled
        Me.Label2.Visible = enabled
        Me.endOffsetUnitNumericDisplayTextbox.Visible = enabled
        Me.Label3.Visible = enabled
        Me.StartDumpTextbox.Visible = enabled
        Me.Label4.Visible = enabled
        Me.EndDumpTextbox.Visible = enabled
        Me.Label5.Visible = enabled
        Me.StartAzimuthAngleTextbox.Visible = enabled
        Me.Label6.Visible = enabled
        Me.EndAzimuthAngleTextbox.Visible = enabled
        Me.PlaceRingsPerpendicularCheckBox.Visible = enabled
        Me.useRingLimitCheckBox.Visible = enabled
        Me.ringLimitIntegerTextBox.Visible = enabled
    End Sub


End Class
