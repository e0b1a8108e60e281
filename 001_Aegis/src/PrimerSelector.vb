' Dialog that lets the user pick a primer from a supplied list and exposes that choice after an OK
' close. The constructor stores the list and the metric flag, then Initialize fills the combo and
' keeps OK disabled until a primer is selected. The closing handler copies the selection only when
' the dialog result is OK.
Option Explicit On
Option Strict On
Option Infer Off

Public Class PrimerSelector
    Private ReadOnly Property Primers As List(Of UUBase.Common.Core.Primer)
    Private ReadOnly Property Metric As Boolean

    Public Sub New(ByVal primers As List(Of UUBase.Common.Core.Primer), ByVal metric As Boolean)
        InitializeComponent()
        Me.Primers = primers
        Me.Metric = metric
        ' Must run after both properties are set, since it passes Primers and Metric to the combo.
        Initialize()
    End Sub


    Public ReadOnly Property SelectedPrimer As UUBase.Common.Core.Primer

    Public Sub Initialize()
        btn_ok.Enabled = False
        cbo_primer.Initialize(Primers, Metric)
        AddHandler cbo_primer.SelectedIndexChanged, AddressOf PrimerComboBoxOnSelectedIndexChanged
    End Sub

    Private Sub PrimerComboBoxOnSelectedIndexChanged(sender As Object, e As EventArgs)
        btn_ok.Enabled = cbo_primer.SelectedPrimer IsNot Nothing
    End Sub

    Private Sub PrimerSelector_FormClosing(sender As Object, e As EventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        ' After Cancel or any other non-OK close, SelectedPrimer stays Nothing.
        _SelectedPrimer = cbo_primer.SelectedPrimer
    End Sub

    'Ok button
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    'Cancel button
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
