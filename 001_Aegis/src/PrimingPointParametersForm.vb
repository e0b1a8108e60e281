' A dialog for picking a primer and a detonator from two combo boxes that are filled from the
' active repository, using the active project's Metric setting. Combo selection events flow
' through SelectedPrimer and SelectedDetonator, and each change re-evaluates whether OK is
' enabled. The caller may set the two properties before calling Initialize so that the combos open
' on those items. When the form closes with an OK result, both choices are written into
' _Parameters.
Option Explicit On

Imports UUBase
Imports UUBase.RingGeneration
Imports UUBase.Common.Core
Imports CalteNor
Imports CalteNor.DialogProvider
Imports CalteNor.Extensions

Public Class PrimingPointParametersForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' 主参数。
    ''' </summary>
    Private _Parameters As PrimingParameters

    ''' <summary>
    ''' 窗体居中时参照的控件。
    ''' </summary>
    Private from As Control

    Public Sub Initialize()
        With Me
            ' 设置起爆点。
            With .PrimerComboBox1
                .Initialize(_global.ActiveRepository.Primers.Items(), _global.ActiveProject.Metric) ' Note: 不要放在AddHandler后面，否则第一次执行就会触发(部分)控件事件处理函数.
                AddHandler .SelectedIndexChanged, New EventHandler(AddressOf OnPrimerCombo_SelectionChanged) ' 将SelectedIndexChanged事件与OnPrimerCombo_SelectionChanged事件处理程序关联!!!
                ' This assignment runs after the handler is attached, so any selection change it
                ' causes returns through OnPrimerCombo_SelectionChanged into SelectedPrimer.
                .SelectedPrimer = _selectedPrimer
            End With

            ' 设置起爆管。
            With .DetonatorComboBox1
                .Initialize(_global.ActiveRepository.Detonators.Items(), _global.ActiveProject.Metric) ' Note: 不要放在AddHandler后面，否则第一次执行就会触发(部分)控件事件处理函数.
                AddHandler .SelectedIndexChanged, New EventHandler(AddressOf OnDetonatorCombo_SelectionChanged) ' 将SelectedIndexChanged事件与OnDetonatorCombo_SelectionChanged事件处理程序关联!!!
                .SelectedDetonator = _selectedDetonator
            End With

            ' This call is needed even when neither property was preset, because the setters only
            ' refresh the button when a value actually changes.
            UpdateButtonStates()
        End With
    End Sub

    ''' <summary>
    ''' 更新按钮状态。
    ''' </summary>
    Private Sub UpdateButtonStates()
        ' OK is enabled only when both items are chosen. For example, a primer with no detonator
        ' leaves it disabled.
        btn_ok.Enabled = (_selectedDetonator IsNot Nothing) AndAlso (_selectedPrimer IsNot Nothing)
    End Sub

    ''' <summary>
    ''' 选择的起爆药包。
    ''' </summary>
    ''' <remarks>用于记录新数据。</remarks>
    Private _selectedPrimer As Primer
    Public Property SelectedPrimer As Primer
        Get
            Return _selectedPrimer
        End Get
        Set(Value As Primer)
            ' The shared Equals also treats two Nothing values as equal, so a repeated or
            ' unchanged selection causes no refresh.
            If Equals(_selectedPrimer, Value) Then Exit Property
            _selectedPrimer = Value: UpdateButtonStates()
        End Set
    End Property

    ''' <summary>
    ''' 选择的起爆件。
    ''' </summary>
    ''' <remarks>用于记录新数据。</remarks>
    Private _selectedDetonator As Detonator
    Public Property SelectedDetonator As Detonator
        Get
            Return _selectedDetonator
        End Get
        Set(Value As Detonator)
            If Equals(_selectedDetonator, Value) Then Exit Property
            _selectedDetonator = Value: UpdateButtonStates()
        End Set
    End Property

    ''' <summary>
    ''' 发生起爆药包选择改变事件。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub OnPrimerCombo_SelectionChanged(sender As Object, e As EventArgs)
        ' The combo's empty entry maps to Nothing, which disables OK again.
        SelectedPrimer = If(PrimerComboBox1.isEmptyPrimerSelected, Nothing, PrimerComboBox1.SelectedPrimer)
    End Sub

    ''' <summary>
    ''' 发生起爆件选择改变事件。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub OnDetonatorCombo_SelectionChanged(sender As Object, e As EventArgs)
        SelectedDetonator = If(DetonatorComboBox1.isEmptyDetonatorSelected, Nothing, DetonatorComboBox1.SelectedDetonator)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)

        With Me
            ' The form is centred before the base OnLoad raises the Load event.
            Me.CenterForm(from)
            MyBase.OnLoad(e)
        End With

    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)

        With Me
            ' Only an OK result copies the selections. Any other close leaves _Parameters as it
            ' was.
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                _Parameters.Primer = _selectedPrimer
                _Parameters.Detonator = _selectedDetonator
            End If

            MyBase.OnFormClosed(e)
        End With

    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click

        With Me
            ' DialogResult must be set before Close so that OnFormClosed sees OK and commits the
            ' choices.
            .DialogResult = Windows.Forms.DialogResult.OK
            .Close()
        End With

    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click

        With Me
            ' DialogResult is not set to OK here, so OnFormClosed writes nothing.
            .Close()
        End With

    End Sub

End Class
