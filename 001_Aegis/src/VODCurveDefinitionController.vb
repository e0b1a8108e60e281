Imports System.ComponentModel
Imports UUBase.Common.String
Imports UUBase.Common.Core

Public Class VODCurveDefinitionController
    Implements INotifyPropertyChanged

#Region "Declarations"

    Private m_best_fit_manager As VODBestFitManager
    Public ReadOnly Property BestFitManager As VODBestFitManager
        Get
            Return m_best_fit_manager
        End Get
    End Property

    Public ReadOnly Property VODParameters As VODParameters
        Get
            ' This is read from the explosive on each call, so it always reflects the explosive's
            ' current parameters.
            Return m_explosive.VODParameters
        End Get
    End Property

    Private m_explosive As Explosive
    Public ReadOnly Property Explosive As Explosive
        Get
            Return m_explosive
        End Get
    End Property

    Private m_charge_diameters As BindingList(Of ExplosiveChargeDiameter)
    Public ReadOnly Property ChargeDiameters As BindingList(Of ExplosiveChargeDiameter)
        Get
            Return m_charge_diameters
        End Get
    End Property

    Event VODParametersUpdated(ByVal sender As Object, ByVal e As EventArgs)
    Event VODCurveParametersUpdated(ByVal sender As Object, ByVal e As EventArgs)
    Event VODDiameterValuesUpdated(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when the ChargeDiameters list is modified.
    ''' </summary>
    Public Event ChargeDiametersUpdated(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when the best fit line for the charge diameters has been changed.
    ''' </summary>
    Public Event BestFitUpdated(ByVal sender As Object, ByVal e As EventArgs)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New(ByVal best_fit_manager As VODBestFitManager,
                   ByVal explosive As Explosive,
                   ByVal charge_diameters As BindingList(Of ExplosiveChargeDiameter))
        m_best_fit_manager = best_fit_manager
        m_explosive = explosive
        m_charge_diameters = charge_diameters
        ' The subscriptions hold a reference to this controller for as long as the manager, the
        ' list and the explosive's VOD parameters hold their handlers.
        AddHandler m_best_fit_manager.BestFitCalculated, AddressOf OnBestFitUpdated

        AddHandler m_charge_diameters.ListChanged, AddressOf OnChargeDiametersUpdated
        ' The curve settings and the critical and ideal values are edited in the VOD parameters.
        AddHandler m_explosive.VODParameters.PropertyChanged, AddressOf OnPropertyChanged
    End Sub

    Private Sub OnBestFitUpdated(ByVal sender As Object, ByVal e As EventArgs)
        ' The event is raised again with this controller as sender, so listeners only need to hold
        ' the controller.
        RaiseEvent BestFitUpdated(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Event handler that executes when a change is made to the charge diameter list.
    ''' </summary>
    ''' <param name="sender">BindingList object</param>
    ''' <param name="e">Event arguments</param>
    Private Sub OnChargeDiametersUpdated(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        ' Refit before validating and raising the event, so listeners see the new fit and the
        ' current message together.
        BestFitManager.UpdateBestFit(Explosive)

        VerifyChargeDiameterValues()

        RaiseEvent ChargeDiametersUpdated(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Property names are dispatched by value. A change to the selection alone leaves the fit and
    ''' the parameter name untouched.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case ExplosiveChargeDiameter.IsSelectedPropertyName
                ' Nothing to do.

            Case VODParameters.CurveTypePropertyName,
                 VODParameters.UseMinPropertyName,
                 VODParameters.UseMaxPropertyName,
                 VODParameters.UseMidPropertyName,
                 VODParameters.VodMinPropertyName,
                 VODParameters.VodMaxPropertyName
                OnVODCurveParametersUpdated()

            Case Explosive.CriticalDiameterPropertyName,
                 Explosive.CriticalVelocityPropertyName,
                 Explosive.IdealDiameterPropertyName,
                 Explosive.IdealVelocityPropertyName
                OnVODDiameterValuesUpdated()
        End Select
    End Sub

#End Region

#Region "Events"

    Private Sub OnVODParametersUpdated()
        ' Refit the data to the curve defined by the selected VoD.
        BestFitManager.UpdateBestFit(m_explosive)

        RaiseEvent VODParametersUpdated(Me, New EventArgs())
    End Sub

    Private Sub OnVODCurveParametersUpdated()
        ' Mark that the explosive was manually modified.
        VODParameters.Name = My.Resources.UI_Strings.str_Custom

        ' VODParametersUpdated is raised before VODCurveParametersUpdated.
        OnVODParametersUpdated()

        RaiseEvent VODCurveParametersUpdated(Me, New EventArgs())
    End Sub

    Private Sub OnVODDiameterValuesUpdated()
        ' The refit runs before the check, so the message matches the refitted state when the
        ' event is raised.
        OnVODParametersUpdated()

        VerifyCriticalAndIdealValues()

        RaiseEvent VODDiameterValuesUpdated(Me, New EventArgs())
    End Sub

#End Region

#Region "Validation Methods"

    ''' <summary>
    ''' Error message when the critical and ideal diameters are invalid.
    ''' </summary>
    Private m_criticalAndIdealErrorMessage As Message
    Public Property CriticalAndIdealErrorMessage As Message
        Get
            Return m_criticalAndIdealErrorMessage
        End Get
        Set
            m_criticalAndIdealErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Error message when the explosive is invalid.
    ''' </summary>
    Private m_explosiveErrorMessage As Message
    Public Property ExplosiveErrorMessage As Message
        Get
            Return m_explosiveErrorMessage
        End Get
        Set
            m_explosiveErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Error message when the charge diameters are invalid.
    ''' </summary>
    Private m_chargeDiametersErrorMessage As Message
    Public Property ChargeDiametersErrorMessage As Message
        Get
            Return m_chargeDiametersErrorMessage
        End Get
        Set
            m_chargeDiametersErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Checks if the critical and ideal values in the explosive have valid values.
    ''' </summary>
    ''' <returns>True, if critical and ideal diameter have valid values, false otherwise</returns>
    Public Function VerifyCriticalAndIdealValues() As Boolean
        Dim bInvalidValue, bNullCob, bNullIdealVel, bNullIdealDiam, bMissingValue As Boolean
        Dim bCobMoreThanCvod, bIdealDiamMorethanCritDiam As Boolean

        bInvalidValue = Not CriticalDiameterValid()
        ' Each check treats NaN and non-positive values alike as missing. A missing critical
        ' diameter is an error; the other three missing values only give a warning.
        bNullCob = Double.IsNaN(Explosive.CriticalVelocity) OrElse
                   Explosive.CriticalVelocity <= 0
        bNullIdealDiam = Double.IsNaN(Explosive.IdealDiameter) OrElse
                         Explosive.IdealDiameter <= 0
        bNullIdealVel = Double.IsNaN(Explosive.IdealVelocity) OrElse
                        Explosive.IdealVelocity <= 0
        bMissingValue = bInvalidValue OrElse bNullCob OrElse bNullIdealDiam OrElse bNullIdealVel

        'Critical diameter greater than ideal diameter, critical velocity greater than ideal velocity
        bIdealDiamMorethanCritDiam = Explosive.CriticalDiameter >= Explosive.IdealDiameter
        bCobMoreThanCvod = Explosive.CriticalVelocity >= Explosive.IdealVelocity

        ' Test each of the following separately to update the error message
        If bInvalidValue Then
            ' Throw an error if the critical diameter is missing
            CriticalAndIdealErrorMessage = _
                New Message(My.Resources.UI_Strings.str_Critical_Diameter_is_required_for_the,
                            Message.MessageType.ErrorMessage)
        ElseIf bMissingValue Then
            ' Throw a warning if a diameter or a velocity is missing.
            CriticalAndIdealErrorMessage = _
                New Message(My.Resources.UI_Strings.str_Critical_Diameter_Critical_Velocity,
                            Message.MessageType.warningMessage)
        ElseIf bIdealDiamMorethanCritDiam Then
            ' Throw a warning if critical diameter is larger than ideal diameter
            CriticalAndIdealErrorMessage = _
                New Message(My.Resources.UI_Strings.str_Critical_Diameter_must_be_less_than,
                            Message.MessageType.warningMessage)
        ElseIf bCobMoreThanCvod Then
            ' Throw a warning if critical velocity is larger than ideal velocity
            CriticalAndIdealErrorMessage = _
                New Message(My.Resources.UI_Strings.str_Critical_Velocity_must_be_less_than,
                            Message.MessageType.warningMessage)
        Else
            ' Set the message to be empty
            CriticalAndIdealErrorMessage = New Message(String.Empty, Message.MessageType.Empty)
        End If

        ' The result is True only when all four values are present and both critical values are
        ' below their ideal values.
        If bMissingValue OrElse bIdealDiamMorethanCritDiam Then
            Return False
        End If

        Return (Not bCobMoreThanCvod)
    End Function

    ''' <summary>
    ''' Checks if the critical diameter in the explosive has a valid value.
    ''' </summary>
    ''' <returns>True if critical diameter has a valid value, false otherwise.</returns>
    Public Function CriticalDiameterValid() As Boolean
        Return ((Not Double.IsNaN(Explosive.CriticalDiameter)) AndAlso (Explosive.CriticalDiameter > 0))
    End Function


    ''' <summary>
    ''' Checks if the explosive is valid and also generates explosieError message.
    ''' </summary>
    Private Function VerifyExplosive() As Boolean
        '
        ' Check to make sure the explosive is valid on launch.
        '
        Dim bExplosiveOK As Boolean = ExplosiveValid()
        If bExplosiveOK Then
            ' An Empty message clears the message, so the screen never receives Nothing.
            ExplosiveErrorMessage = New Message(String.Empty, Message.MessageType.Empty)
        Else
            ExplosiveErrorMessage =
              New Message(My.Resources.UI_Strings.str_The_current_explosive_density_is, Message.MessageType.ErrorMessage)
        End If
        Return bExplosiveOK
    End Function

    ''' <summary>
    ''' Checks if explosive exists and also has a loaded density.
    ''' </summary>
    ''' <returns>True - if explosive exists and also has a loaded density, false otherwise.</returns>
    Public Function ExplosiveValid() As Boolean
        ' Densities at or below 0.00001 count as not loaded. AndAlso keeps the density read from
        ' running when there is no explosive.
        Return ((Explosive IsNot Nothing) AndAlso (Explosive.LoadedDensity > 0.00001))
    End Function

    ''' <summary>
    ''' Checks if the charge diameters are available and has positive values for the charge values, and velocity values for one of its entries.
    ''' </summary>
    ''' <returns>True - if the charge diamters have positive values for both charge values, and velocity values for one of its entries, false otherwise.</returns>
    Public Function AtLeastOneValidDiameter() As Boolean
        '
        '   The first two conditions amount to the same thing.  The
        '   Explosive data type densitization class is currently set up so
        '   that the explosive will always at minimum have one diameter,
        '   since the "active" data set is always present.  However old data files
        '   did not always have a diameter in them, and the implementation of
        '   that may be changed.  So, both are kept.
        '
        If (Explosive.ChargeDiameters.Count < 1) Then
            Return False
        End If

        For Each e_chg In Explosive.ChargeDiameters
            ' Both the diameter and the velocity must be valid in the same entry. A valid diameter
            ' in one entry and a valid velocity in another do not count.
            If (e_chg.DetonationVelocity > 0.001) AndAlso (e_chg.ChargeDiameter > 0.001) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Checks if the explosive contains invalid charge diameters.
    ''' </summary>
    ''' <returns>True - if the explosive contains invalid charge diameters, false otherwise.</returns>
    Public Function ContainsInvalidChargeDiameters() As Boolean
        '
        ' Check whether active charge contains an entry that is less than the minimum.
        '
        Dim bInvalidEntry As Boolean = False
        Dim bZeroCharge As Boolean = False
        If (Explosive.ChargeDiameters.Count >= 1) Then
            '
            '   If no diameter is present, or the minimun available explosive diameter is not ZERO (empty),
            '   give no error, otherwise give an error.
            '
            bZeroCharge = (Explosive.MinimumManufacturedDiameter < 0.0001)
            bInvalidEntry = False
        Else
            ' An empty list never counts as invalid here. AtLeastOneValidDiameter reports it
            ' instead.
            Return False
        End If

        For Each eChg In Explosive.ChargeDiameters
            ' An entry is invalid when its velocity is below 0.001. Its diameter is not tested.
            If (Not (eChg.DetonationVelocity < 0.001)) Then
                Continue For
            End If

            bInvalidEntry = True
            Exit For
        Next

        If (bZeroCharge) Then
            Return True
        End If

        Return bInvalidEntry
    End Function

    ''' <summary>
    ''' Function checks if the charge diameters exist and values within the charge diameters are valid.
    ''' </summary>
    Private Function VerifyChargeDiameterValues() As Boolean
        ' Every path returns a value. If the first test fails, either no entry is valid or the
        ' list holds an invalid entry.
        If AtLeastOneValidDiameter() AndAlso (Not ContainsInvalidChargeDiameters()) Then
            ChargeDiametersErrorMessage =
                    New Message(String.Empty, Message.MessageType.Empty)
            Return True
        ElseIf Not AtLeastOneValidDiameter() Then
            ChargeDiametersErrorMessage =
                New Message(My.Resources.UI_Strings.str_No_valid_charge_diameters_found,
                            Message.MessageType.warningMessage)
            Return False
        ElseIf ContainsInvalidChargeDiameters() Then
            ChargeDiametersErrorMessage =
                New Message(My.Resources.UI_Strings.str_Explosive_contains_invalid_charge,
                            Message.MessageType.warningMessage)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Updates the curve coefficent parameter values based on the new vod parameters.
    ''' </summary>
    ''' <param name="new_vod_params">New VoD parameters</param>
    Public Sub SecretlyUpdateCurveValues(ByVal new_vod_params As VODParameters)
        '
        ' Secretly update the curve values.
        '
        If ((Not Explosive.VODParameters.CurveValuesEqual(new_vod_params))) Then
            Explosive.VODParameters.CopyCurveValues(new_vod_params)
            OnVODParametersUpdated()
        End If
    End Sub

    Public Sub CleanUpChargeDiameters()
        '
        ' Remove any invalid entries from the charge diameters list.
        '
        UUBase.Common.Core.Explosive.RemoveInvalidChargeDiameters(m_explosive)
    End Sub

    ''' <summary>
    ''' Applies best fit of the explosive data w.r.t. VOD parameters.
    ''' </summary>
    Public Sub ApplyBestFit()
        m_best_fit_manager.ApplyBestFit(VODParameters)

        ' This goes through the curve-parameter path, so the name becomes custom and both update
        ' events are raised.
        OnVODCurveParametersUpdated()
    End Sub

    ''' <summary>
    ''' Execute when a property of the controller class is modified.
    ''' </summary>
    ''' <param name="str">Name of the property that is modified.</param>
    Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

#End Region
End Class
