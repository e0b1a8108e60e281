' Lets the user pick an explosive from the active repository and, only when the form closes with
' OK, writes that choice into the held loading parameters. Initialize fills the combo box,
' attaches its selection handler and shows the current explosive. Each selection change passes
' through the SelectedExplosive property, which keeps the OK button enabled only while an
' explosive is chosen.
Imports CalteNor
Imports System.Windows.Forms
Imports UUBase.Common.Core
Imports UUBase.Data.Core
Imports CalteNor.Extensions
Imports UUBase.RingGeneration

Public Class LoadingParametersForm : Inherits ChildFormSuperClass

	
	Private m_LoadingParameters As LoadingParameters
    
    Private m_ParentControl As Windows.Forms.Control

	Private m_selectedExplosive As Explosive
    

    Public Overloads Sub Initialize()

        Me.ExplosiveComboBox1.Initialize( ActiveRepository.Explosives.Items, ActiveProject.Metric )
        AddHandler Me.ExplosiveComboBox1.SelectedIndexChanged, AddressOf OnExplosiveCombo_SelectionChanged
        Me.ExplosiveComboBox1.SelectedExplosive = Me.m_selectedExplosive
        EnableOkButton()

    End Sub

    Private Sub EnableOkButton()
        Me.btn_ok.Enabled = (Not Me.m_selectedExplosive Is Nothing)
    End Sub

    Public Property SelectedExplosive() As Explosive
        Get
            Return Me.m_selectedExplosive
        End Get
        Set(ByVal Value As Explosive)
            ' An unchanged value returns early, so the OK button state is not re-evaluated.
            If Equals(Me.m_selectedExplosive, Value) Then
                Return
            End If

            Me.m_selectedExplosive = Value
            EnableOkButton()
        End Set
    End Property

    Public Sub OnExplosiveCombo_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The combo's empty entry maps to Nothing, which disables OK.
        If Me.ExplosiveComboBox1.isEmptyExplosiveSelected Then
            Me.SelectedExplosive = Nothing
        Else
            Me.SelectedExplosive = Me.ExplosiveComboBox1.SelectedExplosive
        End If

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Centering runs before the base OnLoad, so the form is placed before any Load handlers
        ' run.
        Me.CenterForm( Me.m_ParentControl )
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)

        ' Any close without OK, such as Cancel, leaves the loading parameters untouched.
        If Me.DialogResult = DialogResult.OK Then
            Me.m_LoadingParameters.Explosive = Me.m_selectedExplosive
        End If

        MyBase.OnFormClosed(e)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

End Class
