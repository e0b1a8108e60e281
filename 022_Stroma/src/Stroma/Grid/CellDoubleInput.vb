' Hosts a text box, tbxValue, that only accepts text that parses as a Double or is empty, and
' mirrors the accepted text in the control's own Text. Text flows both ways: setting Text rewrites
' the box, while user typing is checked and either copied into Text or undone back to it.
' Validation of the box syncs Text and then raises TextBoxValueValidated.
Option Strict On
Option Explicit On

Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid
<System.ComponentModel.LicenseProvider(GetType(Licensing.ProtectedLicenseProvider))> _
Partial Public Class CellDoubleInput
    Inherits System.Windows.Forms.UserControl

    Public Event TextBoxValueValidated As EventHandler(Of EventArgs)

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' The box is only rewritten when the value actually differs, so setting the same text
            ' does not raise TextChanged again.
            If (Me.Text IsNot Nothing AndAlso Not Me.Text.Equals(value)) OrElse (Me.Text Is Nothing AndAlso Me.Text <> value) Then
                If (value Is Nothing) Then
                    ' A Nothing value shows as an empty box.
                    Me.tbxValue.Text = ""
                Else
                    Me.tbxValue.Text = value
                End If
            End If
            MyBase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Pass through Font Property
    ''' </summary>
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            tbxValue.Font = value
            MyBase.Font = value
        End Set
    End Property
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            tbxValue.ForeColor = value
            MyBase.ForeColor = value
        End Set
    End Property

    Private Sub tbxValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxValue.TextChanged
        ' Only edits made while the box has focus are checked.
        If (Not Me.tbxValue.Focused) Then Exit Sub
        Dim d As Double
        ' Double.TryParse uses the current culture. For example, with Text "1.5", typing "1.5x"
        ' fails to parse and the box is reset to "1.5". That reset re-enters this handler, which
        ' parses "1.5" and sets the same Text, so the loop stops.
        If (Double.TryParse(Me.tbxValue.Text, d)) OrElse (String.IsNullOrEmpty(Me.tbxValue.Text)) Then
            Me.Text = Me.tbxValue.Text
        Else
            'reset the text
            Me.tbxValue.Text = Me.Text
        End If
    End Sub

    Private Sub tbxValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxValue.Validated
        ' Text is synced before the event is raised, so handlers read the final value.
        Me.Text = Me.tbxValue.Text
        RaiseEvent TextBoxValueValidated(Me, New EventArgs())
    End Sub

    Shared Sub New()
        ' Runs once per type before first use, and throws if the license provider rejects the
        ' type.
        System.ComponentModel.LicenseManager.Validate(GetType(CellDoubleInput))
    End Sub

End Class
End Namespace
