' Dialog that lets the user pick one explosive from a supplied list, shown in metric units or not.
' The constructor stores the list and unit flag before Initialize fills the combo box. OK stays
' disabled until a non-empty entry is selected. OK and Cancel set DialogResult and close, and the
' closing handler copies the combo's selection into SelectedExplosive only for OK.
Imports UUBase.Common

Public Class ExplosiveSelector

#Region " Private ReadOnly Properties "

    Private ReadOnly Property AvailableExplosives() As List(Of Core.Explosive)

    Private ReadOnly Property IsMetric() As Boolean

#End Region

#Region " Constructors "

    Public Sub New(ByVal explosives As List(Of Core.Explosive), ByVal metric As Boolean)

        MyBase.New()

        Me.InitializeComponent()

        Me.AvailableExplosives = explosives
        Me.IsMetric = metric

        ' Must follow the two assignments, since Initialize passes both properties to the combo
        ' box.
        Me.Initialize()

    End Sub

#End Region

#Region " Private Declarations "

    Private _selectedExplosive As Core.Explosive

#End Region

#Region " Public Properties "

    Public ReadOnly Property SelectedExplosive() As Core.Explosive
        Get
            Return _selectedExplosive
        End Get
    End Property

#End Region

#Region " Initialization "

    Public Sub Initialize()

        Me.btn_ok.Enabled = False

        Me.cbo_explosive.Initialize(Me.AvailableExplosives, Me.IsMetric)

        ' Attached after filling, so selection changes raised while the combo is filled do not
        ' reach the handler.
        AddHandler Me.cbo_explosive.SelectedIndexChanged, AddressOf EventHandler_cbo_explosive_SelectedIndexChanged

    End Sub

#End Region

#Region " Private Methods "

    Private Sub EventHandler_cbo_explosive_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Me.btn_ok.Enabled = Not Me.cbo_explosive.isEmptyExplosiveSelected

    End Sub

    Private Sub EventHandler_Form_FormClosing(ByVal sender As Object, ByVal e As EventArgs) Handles Me.FormClosing

        If (Me.DialogResult = DialogResult.OK) Then
            Me._selectedExplosive = Me.cbo_explosive.SelectedExplosive
        End If

    End Sub

    Private Sub EventHandler_btn_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ok.Click

        Me.DialogResult = DialogResult.OK

        Me.Close()

    End Sub

    Private Sub EventHandler_btn_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click

        Me.DialogResult = DialogResult.Cancel

        Me.Close()

    End Sub

#End Region

End Class
