' Edits licensing settings in place in a dialog, with each combo box writing its choice straight
' into the caller's settings object as soon as the selection changes. The checkout-length combo is
' the exception and writes to the shared Settings singleton instead. On load, the combos are
' filled from the current values. The checkout list is built only if the client reports the
' machine as registered, and the form then subscribes to the singleton so the list rebuilds when
' the checkout time changes. Unless the form closes with OK, the snapshot taken in the constructor
' is loaded back.
Imports CalteNor
Imports calmeZo.Licensing.Common.Base
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Client.Services
Imports System.ComponentModel
Imports System.Security
Imports UUBase.Common.Enumerations

Public Class AegisLicensingSettingsForm
    ''' <summary>
    ''' The caller's own object, changed live by the selection handlers.
    ''' </summary>
    Dim advancedSettings As Licensing.AegisLicensingAdvancedSettings
    ''' <summary>
    ''' Snapshot used by Load to undo the edits on any close other than OK.
    ''' </summary>
    Dim originalSettings As Licensing.AegisLicensingAdvancedSettings

    ''' <summary>
    ''' The form edits the settings it is given; a copy taken here puts them back unless the form
    ''' closes with OK.
    ''' </summary>
    Public Sub New(settings As Licensing.AegisLicensingAdvancedSettings)
        InitializeComponent()
        advancedSettings = settings
        originalSettings = CType(settings.Clone(), Licensing.AegisLicensingAdvancedSettings)
        LoadSettings()
    End Sub

    ''' <summary>
    ''' As an Async Sub it returns to the constructor at the first Await, so the combos are set at
    ''' once but the registration check and the subscription finish later.
    ''' </summary>
    Private Async Sub LoadSettings()
        ' Only OnExit shows Yes; every other check-in value shows No.
        cbo_check_in.Initialize(GetType(OptionEnumerations.YesNoOptions), If(advancedSettings.CheckInOptions = Licensing.LicensingEnums.CheckInOptions.OnExit, OptionEnumerations.YesNoOptions.Yes, OptionEnumerations.YesNoOptions.No), 0)
        cbo_begin_warning.Initialize(GetType(Licensing.LicensingEnums.WarningStart), advancedSettings.WarningStart, 0)
        cbo_warning_frequency.Initialize(GetType(Licensing.LicensingEnums.WarningFrequency), advancedSettings.WarningFrequency, 0)
        Dim status As RegistrationStatus = Await LicensingService.Client.CheckRegistrationAsync()
        If status = RegistrationStatus.Registered Then
            PopulateCheckoutCombobox()
        End If
        AddHandler calmeZo.Licensing.Common.Base.Settings.Instance.PropertyChanged, AddressOf Settings_PropertyChanged
    End Sub

    Private Sub PopulateCheckoutCombobox()
        ' Cleared first so that a rebuild from Settings_PropertyChanged does not duplicate items.
        cbo_checkout_length.Items.Clear()
        For Each length As Licensing.LicensingEnums.CheckoutLength In [Enum].GetValues(GetType(Licensing.LicensingEnums.CheckoutLength))
            Dim item As New DevComponents.DotNetBar.ComboBoxItem With {.Text = calmeZo.Utilities.Extensions.EnumExtensions.GetDescription(length), .Tag = length}
            ' Lengths whose numeric value exceeds the maximum are left out. For example, with a
            ' maximum of 7, a length worth 30 is skipped.
            If CInt(length) <= calmeZo.Licensing.Common.Base.Settings.Instance.MaximumLicenseCheckoutTime Then
                cbo_checkout_length.Items.Add(item)
            End If
            If CInt(length) = calmeZo.Licensing.Common.Base.Settings.Instance.LicenseCheckoutTime Then
                cbo_checkout_length.SelectedItem = item
            End If
        Next
        ' With no match for the stored time, the last item added is chosen. If nothing was added,
        ' Count - 1 is -1, which clears the selection.
        If cbo_checkout_length.SelectedItem Is Nothing Then
            cbo_checkout_length.SelectedIndex = cbo_checkout_length.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles SelectedIndexChanged, so it also runs when
    ''' PopulateCheckoutCombobox sets the selection.
    ''' </summary>
    Private Sub cbo_checkout_length_DropDown(sender As Object, e As EventArgs) Handles cbo_checkout_length.SelectedIndexChanged
        ' The selection is Nothing after the items are cleared or when the list is empty.
        If cbo_checkout_length.SelectedItem Is Nothing Then Return
        ' This is written straight to calmeZo.Licensing.Common.Base.Settings.Instance rather than advancedSettings, so the
        ' restore from originalSettings does not cover it.
        calmeZo.Licensing.Common.Base.Settings.Instance.LicenseCheckoutTime = CType(CType(cbo_checkout_length.SelectedItem, DevComponents.DotNetBar.ComboBoxItem).Tag, Licensing.LicensingEnums.CheckoutLength)
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' OnClosing and OnClosed both test this value to skip the restore.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' DialogResult is left untouched here, so the restore runs.
        Me.Close()
    End Sub

    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        MyBase.OnClosing(e)
        ' The restore is repeated in OnClosed from the same snapshot.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then Return
        advancedSettings.Load(originalSettings)
    End Sub

    Private Sub cbo_check_in_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_check_in.SelectedIndexChanged
        Dim selection = CType(cbo_check_in.SelectedEnumValue, OptionEnumerations.YesNoOptions)
        ' No maps back to Expiry.
        advancedSettings.CheckInOptions = If(selection = OptionEnumerations.YesNoOptions.Yes, Licensing.LicensingEnums.CheckInOptions.OnExit, Licensing.LicensingEnums.CheckInOptions.Expiry)
    End Sub

    Private Sub Settings_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "LicenseCheckoutTime" Then
            ' Invoke runs the rebuild on the form's thread, because PropertyChanged may be raised
            ' elsewhere. The raising thread waits until the rebuild finishes.
            Me.Invoke(Sub() PopulateCheckoutCombobox())
        End If
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)
        MyBase.OnClosed(e)
        ' Unsubscribing stops the singleton from calling into a closed form.
        RemoveHandler calmeZo.Licensing.Common.Base.Settings.Instance.PropertyChanged, AddressOf Settings_PropertyChanged
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then advancedSettings.Load(originalSettings)
    End Sub

    Private Sub cbo_begin_warning_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_begin_warning.SelectedIndexChanged
        advancedSettings.WarningStart = CType(cbo_begin_warning.SelectedEnumValue, Licensing.LicensingEnums.WarningStart)
    End Sub

    Private Sub cbo_warning_frequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_warning_frequency.SelectedIndexChanged
        advancedSettings.WarningFrequency = CType(cbo_warning_frequency.SelectedEnumValue, Licensing.LicensingEnums.WarningFrequency)
    End Sub

End Class
