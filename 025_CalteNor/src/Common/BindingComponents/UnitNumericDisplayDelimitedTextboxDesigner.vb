' A Windows Forms designer for the unit text box control. It adds snap lines at the edges of the
' inner text box so other controls align with the number field rather than the whole control. It
' also removes the vertical resize handles, because the control's height follows its text box.
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.Design.Behavior

Namespace Common.BindingComponents
Public Class UnitNumericDisplayDelimitedTextboxDesigner
    Inherits ControlDesigner


#Region "overrides"

    Public Overrides ReadOnly Property SnapLines() As System.Collections.IList
        Get
            ' The base snap lines are kept, and the text box lines are added to them.
            Dim lines As ArrayList = CType(MyBase.SnapLines, ArrayList)
            Dim myControl As UnitNumericDisplayDelimitedTextbox = CType(Me.Control, UnitNumericDisplayDelimitedTextbox)
            If (Not myControl Is Nothing AndAlso Not myControl.NumericTextBox Is Nothing) Then
                ' Snap Line 1:
                lines.Add(New SnapLine(SnapLineType.Left, myControl.NumericTextBox.Left, SnapLinePriority.Medium))

                ' Snap Line 2:
                lines.Add(New SnapLine(SnapLineType.Right, myControl.NumericTextBox.Right, SnapLinePriority.Medium))

                ' Snap Line 3:
                lines.Add(New SnapLine(SnapLineType.Top, myControl.NumericTextBox.Top, SnapLinePriority.Medium))

                ' Snap Line 4:
                lines.Add(New SnapLine(SnapLineType.Baseline, myControl.NumericTextBox.Bottom - 5, SnapLinePriority.Medium))
            End If
            Return lines

        End Get
    End Property

    Public Overrides ReadOnly Property SelectionRules() As System.Windows.Forms.Design.SelectionRules

        Get
            Dim myControl As UnitNumericDisplayDelimitedTextbox = CType(Me.Control, UnitNumericDisplayDelimitedTextbox)


            'Disable the vertical size selection handles
            Return MyBase.SelectionRules And Not System.Windows.Forms.Design.SelectionRules.BottomSizeable And Not System.Windows.Forms.Design.SelectionRules.TopSizeable

        End Get
    End Property

#End Region

End Class
End Namespace
