' Adds designer snap lines taken from the inner textbox and stops vertical resizing of the angle
' control, so it aligns with other fields while AlignControls keeps control of its height.
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.Design.Behavior

Namespace Common.BindingComponents
Public Class AngleDisplayTextboxDesigner
    Inherits ControlDesigner

    Public Overrides ReadOnly Property SnapLines() As IList
        Get

            Dim lines As IList = MyBase.SnapLines
            Dim ctrl As AngleDisplayTextbox = DirectCast(Me.Control, AngleDisplayTextbox)

            If ctrl IsNot Nothing AndAlso ctrl.StromaTextbox IsNot Nothing Then
                ' The left and right edges of the textbox both use Left-type lines; the baseline
                ' sits 5 pixels above the textbox bottom, e.g. bottom 23 gives 18.
                lines.Add(New SnapLine(SnapLineType.Left, ctrl.StromaTextbox.Left, SnapLinePriority.Medium))
                lines.Add(New SnapLine(SnapLineType.Left, ctrl.StromaTextbox.Right, SnapLinePriority.Medium))
                lines.Add(New SnapLine(SnapLineType.Top, ctrl.StromaTextbox.Top, SnapLinePriority.Medium))
                lines.Add(New SnapLine(SnapLineType.Baseline, ctrl.StromaTextbox.Bottom - 5, SnapLinePriority.Medium))

            End If

            Return lines
        End Get
    End Property


    Public Overrides ReadOnly Property SelectionRules() As System.Windows.Forms.Design.SelectionRules
        Get

            Dim ctrl As AngleDisplayTextbox = DirectCast(MyBase.Control, AngleDisplayTextbox)

            ' Clears the top and bottom sizing flags so the height cannot be dragged in the
            ' designer, while the other base rules stay.
            Return MyBase.SelectionRules And (Not System.Windows.Forms.Design.SelectionRules.BottomSizeable) And (Not System.Windows.Forms.Design.SelectionRules.TopSizeable)
        End Get


    End Property

End Class
End Namespace
