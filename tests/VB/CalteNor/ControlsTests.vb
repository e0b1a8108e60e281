Imports System.Drawing.Drawing2D
Imports CalteNor
Imports CalteNor.Common.BindingComponents
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.Math.Units

Namespace CalteNor

    Public Class ControlsTests

        Private Shared Function Host(control As Control) As Form
            Dim form As New Form()
            form.Controls.Add(control)
            form.Show()
            Return form
        End Function

        Private Shared Function InputBox(control As Control) As TextBoxX
            For Each child As Control In control.Controls
                If TypeOf child Is TextBoxX Then Return DirectCast(child, TextBoxX)
                Dim found = InputBox(child)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        <Fact>
        Public Sub UnitInputShowsBaseValueInItsUnitAndTakesTypedValuesInIt()
            Dim input As New DoubleUnitInput3()
            Using form = Host(input)
                input.DisplayedDigits = 2
                input.UnitConverter = New LengthConverter(LengthConverter.IDX_m, LengthConverter.IDX_ft)
                input.BaseValue = 1.0
                Dim box = InputBox(input)
                Assert.Equal("3.28", box.Text)
                Assert.Equal("ft", input.DisplayUnitString)

                ' Typed in feet, held in metres.
                box.Text = "2"
                form.ValidateChildren()
                Assert.Equal(0.6096, input.BaseValue, 9)

                ' Another unit shows the same value anew.
                input.DisplayUnit = LengthConverter.IDX_mm
                Assert.Equal("609.60", box.Text)
                Assert.Equal(0.6096, input.BaseValue, 9)
            End Using
        End Sub

        <Fact>
        Public Sub DashStylePickerReturnsTheStylePicked()
            Dim picker As New DashStyleItem() With {.SelectedDashStyle = DashStyle.Dot}
            Dim changed = 0
            AddHandler picker.SelectedDashChanged, Sub(s) changed += 1
            Dim entry = picker.SubItems.Cast(Of BaseItem)().
                SelectMany(Function(c) c.SubItems.Cast(Of BaseItem)()).
                OfType(Of ButtonItem)().
                Single(Function(b) DashStyle.DashDot.Equals(b.Tag))
            entry.RaiseClick()
            Assert.Equal(DashStyle.DashDot, picker.SelectedDashStyle)
            Assert.Equal(1, changed)
        End Sub

        <Fact>
        Public Sub NumericBoxRefusesTextThatIsNoNumberAndClampsToItsLimits()
            Dim box As New NumericTextBox() With {
                .ValidatingEventHandler = New DoubleValidatingEventHandler(),
                .MinMaxCompare = New DoubleMinMaxComparer() With {.MinimumValue = 0, .MaximumValue = 100}}
            Using form = Host(box)
                box.Value = 5
                box.Text = "abc"
                Assert.False(form.ValidateChildren())
                Assert.Equal(5.0, box.Value)

                box.Text = "150"
                Assert.True(form.ValidateChildren())
                Assert.Equal(100.0, box.Value)
            End Using
        End Sub

    End Class

End Namespace
