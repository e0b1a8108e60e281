' A dialog that edits the theme's light table settings in place and puts back the values it
' started with unless it closes with OK, while showing which rings those settings pick around the
' active ring. The constructor takes a snapshot of the live settings, binds each spinner, line
' style picker and switch straight to the live object, then hooks change events and fills the
' labels. Events pass down a chain: a new active scenario on the project re-hooks the scenario and
' its active ring set, a new ring set re-hooks that set, and a new selected ring rebuilds the four
' ring labels and their tooltips. Any change to the light table settings also rebuilds them. The
' fields subscribedScenario and subscribedRingSet remember which objects carry handlers, so the
' handlers can be taken off when the active objects change.
Imports System.ComponentModel
Imports UUBase.Common.ObjectStyles
Imports calmeZo.Utilities.Strings
Imports DevComponents.DotNetBar

Public Class LightTableOptions2
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Snapshot made by Clone when the form opens. The bindings edit the live object directly, so
    ''' this is the only record of the starting values. When the result isn't OK, FormClosing copies
    ''' the counts and line style parts from it back to the live settings.
    ''' </summary>
    Private lightTableSetting As LightTableSettings

    ''' <summary>
    ''' The scenario and ring set that carry this form's handlers right now. By the time a change
    ''' event arrives, ActiveScenario and ActiveRingSet already return the new objects, so these
    ''' fields are the only way to reach the old ones and remove their handlers.
    ''' </summary>
    Private subscribedScenario As Scenario
    Private subscribedRingSet As RingSet

    ''' <summary>
    ''' Property names compared with PropertyChangedEventArgs.PropertyName, to pick out of all
    ''' changes raised by the project, scenario and ring set the ones that switch the active
    ''' scenario, ring set or ring.
    ''' </summary>
    Public Const PI_ACTIVE_SCENARIO = "ActiveScenario"
    Public Const PI_ACTIVE_RING_SET = "ActiveRingSet"
    Public Const PI_ACTIVE_RING = "ActiveRing"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Unlike the constructor that takes GlobalSettings, this one sets up no bindings, registers no
    ''' change handlers and fills no labels.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The light table of the theme: how many rings ahead of and behind the active ring are shown (for holes
    ''' and for charges) and their line styles, changed at once and given back unless the form is closed with
    ''' OK; the rings they are for the active ring now are listed.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' settings is the live theme object, and the controls are bound to it rather than to the
        ' clone. The snapshot is taken here, before any binding is added, so it holds the values
        ' from before editing.
        Dim settings As LightTableSettings = _global.Theme.LightTableProperties
        lightTableSetting = settings.Clone()
        ' DataSourceUpdateMode.OnPropertyChanged writes each control change into the live settings
        ' at once instead of waiting for validation, so the theme follows the dialog while it is
        ' open. Passing False for formattingEnabled hands the value over without format or parse
        ' steps.
        ii_ahead.DataBindings.Add("Value", settings, LightTableSettings.PI_LIGHTTABLERINGSAHEAD, False, DataSourceUpdateMode.OnPropertyChanged)
        ii_behind.DataBindings.Add("Value", settings, LightTableSettings.PI_LIGHTTABLERINGSBEHIND, False, DataSourceUpdateMode.OnPropertyChanged)
        ii_ahead_charges.DataBindings.Add("Value", settings, LightTableSettings.PI_LIGHTTABLERINGSAHEAD_CHARGES, False, DataSourceUpdateMode.OnPropertyChanged)
        ii_behind_charges.DataBindings.Add("Value", settings, LightTableSettings.PI_LIGHTTABLERINGSBEHIND_FOR_CHARGES, False, DataSourceUpdateMode.OnPropertyChanged)
        ls_ahead.DataBindings.Add("SelectedLineStyle", settings, LightTableSettings.PI_LIGHTTABLERINGSAHEADLINESTYLE, False, DataSourceUpdateMode.OnPropertyChanged)
        ls_behind.DataBindings.Add("SelectedLineStyle", settings, LightTableSettings.PI_LIGHTTABLERINGSBEHINDLINESTYLE, False, DataSourceUpdateMode.OnPropertyChanged)
        ls_ahead_charges.DataBindings.Add("SelectedLineStyle", settings, LightTableSettings.PI_LIGHTTABLERINGSAHEAD_CHARGES_LINESTYLE, False, DataSourceUpdateMode.OnPropertyChanged)
        ls_behind_charges.DataBindings.Add("SelectedLineStyle", settings, LightTableSettings.PI_LIGHTTABLERINGSBEHIND_CHARGES_LINESTYLE, False, DataSourceUpdateMode.OnPropertyChanged)
        sw_show_holes.DataBindings.Add("Value", settings, LightTableSettings.PI_SHOWLIGHTTABLEHOLES, False, DataSourceUpdateMode.OnPropertyChanged)
        RegisterScenarioChangeEvents()
        ' Fills the labels once at start; after this, only the hooked events refresh them.
        UpdateRingLabels()
    End Sub

    Private Sub RegisterScenarioChangeEvents()
        ' AddHandler on _global.ActiveProject needs an active project to exist when the form is
        ' built.
        AddHandler _global.ActiveProject.PropertyChanged, AddressOf ActiveProject_PropertyChanged

        ' Both may be Nothing. Whatever is stored here is exactly what
        ' ActiveProject_PropertyChanged and SubscribeActiveRingSet later unhook.
        With Me
            subscribedScenario = .ActiveScenario
            If .ActiveScenario IsNot Nothing Then
                AddHandler .ActiveScenario.PropertyChanged, AddressOf ActiveScenario_PropertyChanged
            End If

            subscribedRingSet = .ActiveRingSet
            If .ActiveRingSet IsNot Nothing Then
                AddHandler .ActiveRingSet.PropertyChanged, AddressOf ActiveRingSet_PropertyChanged
            End If
        End With

        ' A lambda with no parameters is accepted here through relaxed delegate conversion. Every
        ' settings change rebuilds the labels, including the counts the spinners write through
        ' their bindings.
        AddHandler _global.Theme.LightTableProperties.PropertyChanged, Sub() UpdateRingLabels()
    End Sub

    ''' <summary>
    ''' These three properties walk project, scenario, ring set and selected ring on every read, and
    ''' return Nothing as soon as a link is missing. For example, with no active ring set,
    ''' ActiveRing is Nothing and SelectedRing is never read.
    ''' </summary>
    Public ReadOnly Property ActiveScenario As Scenario
        Get
            If _global Is Nothing OrElse _global.ActiveProject Is Nothing Then
                Return Nothing
            End If

            Return _global.ActiveProject.ActiveScenario
        End Get
    End Property

    Public ReadOnly Property ActiveRingSet As RingSet
        Get
            If Not ActiveScenario Is Nothing Then
                Return ActiveScenario.ActiveRingSet
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ActiveRing As RingEntity
        Get
            If (ActiveRingSet IsNot Nothing) Then
                Return ActiveRingSet.SelectedRing
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Setting OK before Close is what stops FormClosing from restoring the snapshot.
    ''' </summary>
    Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel, like any result other than OK, makes FormClosing restore the snapshot.
    ''' </summary>
    Private Sub abortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abortButton.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ctrl+U sets the ahead line thickness on the live settings to 5 without going through the
    ''' picker. FormClosing restores Thickness, so this is also undone unless the dialog closes with
    ''' OK. The key is still passed on to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = (Keys.Control Or Keys.U) Then
            _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Thickness = 5
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Declared with EventArgs, which relaxed delegate conversion accepts for FormClosing. The
    ''' values are written onto the existing live object and its line style objects instead of
    ''' replacing them, so the bindings and the lambda hooked earlier stay on the same object.
    ''' </summary>
    Private Sub LightTableOptions2_FormClosing(sender As Object, e As EventArgs) Handles Me.FormClosing
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            _global.Theme.LightTableProperties.LightTableRingsAhead = lightTableSetting.LightTableRingsAhead
            _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Color = lightTableSetting.LightTableRingsAheadLineStyle.Color
            _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.DashStyle = lightTableSetting.LightTableRingsAheadLineStyle.DashStyle
            _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle.Thickness = lightTableSetting.LightTableRingsAheadLineStyle.Thickness
            _global.Theme.LightTableProperties.LightTableRingsBehind = lightTableSetting.LightTableRingsBehind
            _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Color = lightTableSetting.LightTableRingsBehindLineStyle.Color
            _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.DashStyle = lightTableSetting.LightTableRingsBehindLineStyle.DashStyle
            _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle.Thickness = lightTableSetting.LightTableRingsBehindLineStyle.Thickness
            _global.Theme.LightTableProperties.LightTableRingsAheadForCharges = lightTableSetting.LightTableRingsAheadForCharges
            _global.Theme.LightTableProperties.LightTableRingsAheadChargesLineStyle.Color = lightTableSetting.LightTableRingsAheadChargesLineStyle.Color
            _global.Theme.LightTableProperties.LightTableRingsAheadChargesLineStyle.DashStyle = lightTableSetting.LightTableRingsAheadChargesLineStyle.DashStyle
            _global.Theme.LightTableProperties.LightTableRingsAheadChargesLineStyle.Thickness = lightTableSetting.LightTableRingsAheadChargesLineStyle.Thickness
            _global.Theme.LightTableProperties.LightTableRingsBehindForCharges = lightTableSetting.LightTableRingsBehindForCharges
            _global.Theme.LightTableProperties.LightTableRingsBehindChargesLineStyle.Color = lightTableSetting.LightTableRingsBehindChargesLineStyle.Color
            _global.Theme.LightTableProperties.LightTableRingsBehindChargesLineStyle.DashStyle = lightTableSetting.LightTableRingsBehindChargesLineStyle.DashStyle
            _global.Theme.LightTableProperties.LightTableRingsBehindChargesLineStyle.Thickness = lightTableSetting.LightTableRingsBehindChargesLineStyle.Thickness
        End If
    End Sub

    ''' <summary>
    ''' Only a change of ActiveScenario matters here. The handler comes off the scenario held in
    ''' subscribedScenario and goes onto the new one. The ring set is then re-hooked because it
    ''' belongs to the scenario, and the labels are rebuilt. If the new scenario is Nothing, both
    ''' subscription fields end up Nothing and all labels show str_None1.
    ''' </summary>
    Private Sub ActiveProject_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = PI_ACTIVE_SCENARIO Then
            If subscribedScenario IsNot Nothing Then
                RemoveHandler subscribedScenario.PropertyChanged, AddressOf ActiveScenario_PropertyChanged
            End If
            subscribedScenario = ActiveScenario
            If ActiveScenario IsNot Nothing Then
                AddHandler ActiveScenario.PropertyChanged, AddressOf ActiveScenario_PropertyChanged
            End If
            SubscribeActiveRingSet()
            UpdateRingLabels()
        End If
    End Sub

    ''' <summary>
    ''' A new active ring set moves the ring set handler and refreshes the labels; other scenario
    ''' changes are ignored.
    ''' </summary>
    Private Sub ActiveScenario_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = PI_ACTIVE_RING_SET Then
            SubscribeActiveRingSet()
            UpdateRingLabels()
        End If
    End Sub

    ''' <summary>
    ''' The handler is removed before it is added, so a ring set that is still the active one ends
    ''' up hooked once, not twice.
    ''' </summary>
    Private Sub SubscribeActiveRingSet()
        If subscribedRingSet IsNot Nothing Then
            RemoveHandler subscribedRingSet.PropertyChanged, AddressOf ActiveRingSet_PropertyChanged
        End If
        subscribedRingSet = ActiveRingSet
        If subscribedRingSet IsNot Nothing Then
            AddHandler subscribedRingSet.PropertyChanged, AddressOf ActiveRingSet_PropertyChanged
        End If
    End Sub

    ''' <summary>
    ''' Only a new selected ring changes which rings lie before and ahead, so other ring set changes
    ''' skip the rebuild.
    ''' </summary>
    Private Sub ActiveRingSet_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = PI_ACTIVE_RING Then
            UpdateRingLabels()
        End If
    End Sub

    ''' <summary>
    ''' Both halves always run, so every call rewrites all four labels and all four tooltips.
    ''' </summary>
    Private Sub UpdateRingLabels()
        UpdateBehindStyleLabels()
        UpdateAheadStyleLabels()
    End Sub

    ''' <summary>
    ''' Fills lbl_rings_behind and lbl_rings_ahead, using LightTableRingsBehind and
    ''' LightTableRingsAhead as the counts.
    ''' </summary>
    Private Sub UpdateBehindStyleLabels()
        Dim behind As List(Of RingEntity) = Nothing
        Dim behindList As String = String.Empty
        Dim behindCsv As String = String.Empty
        Dim ahead As List(Of RingEntity) = Nothing
        Dim aheadList As String = String.Empty
        Dim aheadCsv As String = String.Empty

        ' With no ring set or no selected ring, the lists stay Nothing and both labels and both
        ' tooltips show str_None1.
        If Not ActiveRingSet Is Nothing AndAlso Not ActiveRing Is Nothing Then

            'Update Show Behind/Ahead of Node Section
            behind = ActiveRingSet.GetRingsBefore(ActiveRing, _global.Theme.LightTableProperties.LightTableRingsBehind)

            'Update Show behind/Ahead of Node Section
            behindList = behind.Select(Function(re As RingEntity) re.Id).ToList.CompactCsvList(lbl_rings_behind.Font, lbl_rings_behind.Width)
            ' The label gets CompactCsvList's text, built from the ids and the label's font and
            ' width. The tooltip gets ConvertToCsvList's text, which does not depend on label
            ' size.
            behindCsv = behind.Select(Function(re As RingEntity) re.Id).ToList.ConvertToCsvList
            ' The count is read from the live settings, so a value just changed in a spinner is
            ' already used here.
            ahead = ActiveRingSet.GetRingsAhead(ActiveRing, _global.Theme.LightTableProperties.LightTableRingsAhead)
            aheadList = ahead.Select(Function(re As RingEntity) re.Id).ToList.CompactCsvList(lbl_rings_ahead.Font, lbl_rings_ahead.Width)
            aheadCsv = ahead.Select(Function(re As RingEntity) re.Id).ToList.ConvertToCsvList
        End If

        ' An empty list also counts as none. For example, if GetRingsBefore returns zero rings,
        ' the label shows str_None1 instead of CompactCsvList's text for zero ids.
        lbl_rings_behind.Text = If(behind Is Nothing OrElse behind.Count = 0, My.Resources.UI_Strings.str_None1, behindList)
        lbl_rings_ahead.Text = If(ahead Is Nothing OrElse ahead.Count = 0, My.Resources.UI_Strings.str_None1, aheadList)

        ' A new SuperTooltipInfo is set on every rebuild, and it follows the same None rule as the
        ' label text.
        SuperTooltip1.SetSuperTooltip(lbl_rings_ahead, New DevComponents.DotNetBar.SuperTooltipInfo With
                                           {
                                           .BodyText = If(ahead Is Nothing OrElse ahead.Count = 0, My.Resources.UI_Strings.str_None1, aheadCsv)})

        SuperTooltip1.SetSuperTooltip(lbl_rings_behind, New DevComponents.DotNetBar.SuperTooltipInfo With
                                           {
                                           .BodyText = If(behind Is Nothing OrElse behind.Count = 0, My.Resources.UI_Strings.str_None1, behindCsv)})
    End Sub

    ''' <summary>
    ''' Same steps as UpdateBehindStyleLabels, but for charges: the counts are
    ''' LightTableRingsBehindForCharges and LightTableRingsAheadForCharges, and the labels are
    ''' lbl_rings_behind_charges and lbl_rings_ahead_charges.
    ''' </summary>
    Private Sub UpdateAheadStyleLabels()

        Dim behind As List(Of RingEntity) = Nothing
        Dim behindList As String = String.Empty
        Dim behindCsv As String = String.Empty
        Dim ahead As List(Of RingEntity) = Nothing
        Dim aheadList As String = String.Empty
        Dim aheadCsv As String = String.Empty

        If Not ActiveRingSet Is Nothing AndAlso Not ActiveRing Is Nothing Then

            'Update Show Behind/Ahead of Node Section
            behind = ActiveRingSet.GetRingsBefore(ActiveRing, _global.Theme.LightTableProperties.LightTableRingsBehindForCharges)

            'Update Show behind/Ahead of Node Section
            behindList = behind.Select(Function(re As RingEntity) re.Id).ToList.CompactCsvList(lbl_rings_behind_charges.Font, lbl_rings_behind_charges.Width)
            behindCsv = behind.Select(Function(re As RingEntity) re.Id).ToList.ConvertToCsvList
            ahead = ActiveRingSet.GetRingsAhead(ActiveRing, _global.Theme.LightTableProperties.LightTableRingsAheadForCharges)
            aheadList = ahead.Select(Function(re As RingEntity) re.Id).ToList.CompactCsvList(lbl_rings_ahead_charges.Font, lbl_rings_ahead_charges.Width)
            aheadCsv = ahead.Select(Function(re As RingEntity) re.Id).ToList.ConvertToCsvList
        End If

        ' Nothing or an empty list shows str_None1, as for the hole labels.
        lbl_rings_behind_charges.Text = If(behind Is Nothing OrElse behind.Count = 0, My.Resources.UI_Strings.str_None1, behindList)
        lbl_rings_ahead_charges.Text = If(ahead Is Nothing OrElse ahead.Count = 0, My.Resources.UI_Strings.str_None1, aheadList)

        SuperTooltip1.SetSuperTooltip(lbl_rings_ahead_charges, New DevComponents.DotNetBar.SuperTooltipInfo With
                                           {
                                           .BodyText = If(ahead Is Nothing OrElse ahead.Count = 0, My.Resources.UI_Strings.str_None1, aheadCsv)})

        SuperTooltip1.SetSuperTooltip(lbl_rings_behind_charges, New DevComponents.DotNetBar.SuperTooltipInfo With
                                           {
                                           .BodyText = If(behind Is Nothing OrElse behind.Count = 0, My.Resources.UI_Strings.str_None1, behindCsv)})
    End Sub

    Private Sub LabelX25_Click(sender As Object, e As EventArgs)

    End Sub
End Class
