' Implements a modal dialog for picking one detonator from a supplied list, shown in a combo box
' set up with the metric flag. OK stays disabled until a non-empty entry is selected. The choice
' is copied into SelectedDetonator while the form closes, and only when the dialog result is OK.
Imports System.ComponentModel
Imports System.ServiceModel.Channels
Imports Aegis.Delegates
Imports CalteNor.Aegis
Imports UUBase.Common.Core

Public Class DetonatorSelector

    Private ReadOnly Property Detonators As List(Of Detonator)
    Private ReadOnly Property Metric As Boolean


    Public Sub New(detonators As List(Of Detonator), metric As Boolean)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Detonators = detonators
        Me.Metric = metric

        Initialize()
    End Sub

    Private _SelectedDetonator As Detonator
    Public ReadOnly Property SelectedDetonator As Detonator
        Get
            Return Me._SelectedDetonator
        End Get
    End Property

    ''' <summary>
    ''' The constructor calls this once; each extra call attaches another selection handler.
    ''' </summary>
    Public Sub Initialize()
        'lay out ui
        Me.btn_ok.Enabled = False

        'add handlers
        AddHandler Me.cbo_detonator.SelectedIndexChanged, AddressOf Me.DoOnComboBoxDetonators_SelectedIndexChanged

        'fill controls
        Me.cbo_detonator.Initialize(Me.Detonators, Me.Metric)
    End Sub

    Private Sub DoOnComboBoxDetonators_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Re-evaluated on every selection change, so choosing the empty entry again disables OK.
        Me.btn_ok.Enabled = (Not Me.cbo_detonator.isEmptyDetonatorSelected)
    End Sub

    ''' <summary>
    ''' Cancel or any other close leaves SelectedDetonator unchanged, so it stays Nothing unless OK
    ''' was used.
    ''' </summary>
    Private Sub DoBeforeFormClosing(sender As Object, e As EventArgs) Handles MyBase.FormClosing
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Me._SelectedDetonator = Me.cbo_detonator.SelectedDetonator
        End If
    End Sub

    Private Sub DoOnClick_ButtonOkay(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' Setting the result before Close lets the closing handler see OK and capture the
        ' selection.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DoOnClick_ButtonCancel(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
