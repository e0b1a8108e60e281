' Draws a status string centered over a standard progress bar. Setting StatusText invalidates the
' control; after the base window procedure handles each paint message, the text is drawn on top
' using the control's font and fore color.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Public Class ProgressBarWithStatus
    Inherits ProgressBar
    Public Const STATUS_TEXT_PROPERTY_IDENTIFIER As String = "StatusText"

    Private _statusText As String


    Public Property StatusText As String
        Get
            Return _statusText
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side, so assigning an equal
            ' value, or Nothing when the text is already Nothing, skips the repaint.
            If (String.Equals(_statusText, value)) Then
                Return
            End If

            _statusText = value
            OnStatusTextChanged(New EventArgs())
        End Set
    End Property


    Protected Overridable Sub OnStatusTextChanged(ByVal e As EventArgs)
        Me.Invalidate()
    End Sub


    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base bar must paint first, because the text drawn below would otherwise be painted
        ' over.
        MyBase.WndProc(m)

        Const WM_PAINT As Int32 = &HF
        If m.Msg <> WM_PAINT Then
            Return
        End If

        Dim rect As Rectangle = ClientRectangle
        ' Drawing happens outside OnPaint, so a Graphics is created here and disposed after each
        ' paint message.
        Using g As Graphics = CreateGraphics()
            Using fore As SolidBrush = New SolidBrush(ForeColor)
                Using sf As StringFormat = New StringFormat()

                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Center

                    g.DrawString(_statusText, Font, fore, rect, sf)
                End Using
            End Using
        End Using
    End Sub

End Class
