Imports System.Drawing.Drawing2D
Imports CalteNor
Imports CalteNor.Common.BindingComponents
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Namespace CalteNor

    ''' <summary>
    ''' These tests check the CalteNor input controls, pickers and grid column. Each control is
    ''' hosted on a shown form, where needed, so that typing can be followed by ValidateChildren.
    ''' </summary>
    Public Class ControlsTests

        ''' <summary>
        ''' The form is shown so that the control's child controls are created and ValidateChildren
        ''' validates them. The caller disposes the form, and WinForms disposes the hosted control
        ''' along with it.
        ''' </summary>
        Private Shared Function Host(control As Control) As Form
            Dim form As New Form()
            form.Controls.Add(control)
            form.Show()
            Return form
        End Function

        ''' <summary>
        ''' InputBox searches depth first and returns the first TextBoxX it finds, or Nothing if
        ''' there is none.
        ''' </summary>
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
                ' One metre is 3.28084 ft, shown with two digits as "3.28". The unit string comes
                ' from the converter's display unit.
                Assert.Equal("3.28", box.Text)
                Assert.Equal("ft", input.DisplayUnitString)

                ' Typed in feet, held in metres.
                box.Text = "2"
                form.ValidateChildren()
                ' The "2" typed in feet is stored in metres: 2 × 0.3048 = 0.6096.
                Assert.Equal(0.6096, input.BaseValue, 9)

                ' Another unit shows the same value anew.
                input.DisplayUnit = LengthConverter.IDX_mm
                ' 0.6096 m is 609.6 mm, shown with two digits. The stored base value does not
                ' change.
                Assert.Equal("609.60", box.Text)
                Assert.Equal(0.6096, input.BaseValue, 9)
            End Using
        End Sub

        ''' <summary>
        ''' Offsets raises PropertyChanged on every set, so a binding can follow the model from
        ''' either side.
        ''' </summary>
        Private Class Offsets
            Implements ComponentModel.INotifyPropertyChanged
            Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
            Private _offset As Double
            Public Property Offset As Double
                Get
                    Return _offset
                End Get
                Set(value As Double)
                    _offset = value
                    RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(NameOf(Offset)))
                End Set
            End Property
        End Class

        <Fact>
        Public Sub UnitInputBoundByValueCarriesEntriesAndItsEmptyState()
            ' As the ring-outline and reflection forms bind their inputs.
            Dim input As New DoubleUnitInput3() With {.DisplayedDigits = 2, .isInfinityDisplayed = False,
                .WhenUserEntersEmptyValue = DoubleUnitInput3.EmptyStateValue.NegativeInfinity}
            Dim model As New Offsets() With {.Offset = 1.5}
            Using form = Host(input)
                ' With DataSourceUpdateMode.OnPropertyChanged, each change of the input's Value is
                ' written to Offset straight away.
                input.DataBindings.Add(New Binding(NameOf(input.Value), model, NameOf(model.Offset), True, DataSourceUpdateMode.OnPropertyChanged))
                Dim box = InputBox(input)
                Assert.Equal("1.50", box.Text)

                box.Text = "2"
                form.ValidateChildren()
                Assert.Equal(2.0, model.Offset)

                ' Emptied, the input holds negative infinity and shows nothing.
                box.Text = ""
                form.ValidateChildren()
                Assert.Equal(Double.NegativeInfinity, model.Offset)
                Assert.Equal("", box.Text)
            End Using
        End Sub

        <Fact>
        Public Sub UnitInputKeepsItsEmptyValueWhenItsCheckRefusesTheEntry()
            ' As the break control checks a new overlap.
            Dim input As New DoubleUnitInput3() With {
                .PreventativeEndorse = Function(v) New Global.UUBase.Common.String.Message("Too large", Global.UUBase.Common.String.Message.MessageType.Blocking)}
            Using form = Host(input)
                input.UnitConverter = New LengthConverter(LengthConverter.IDX_m, LengthConverter.IDX_m)
                input.BaseValue = Double.NaN
                ' A form whose type is named MessageBoxForm is closed as soon as it appears, so
                ' the refusal's message does not hold up validation.
                Aegis.ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message) message.Close())
                InputBox(input).Text = "2"
                form.ValidateChildren()
                ' The refused "2" is discarded and the earlier NaN is kept.
                Assert.True(Double.IsNaN(input.BaseValue))
            End Using
        End Sub

        <Fact>
        Public Sub ListInputTakesTypedValuesAgainAfterItsValuesWereSet()
            ' As the ring-set window's burdens.
            Dim input As New DelimitedDoubleUnitInput() With {.Delimiter = ";"c, .MaxBaseValue = Double.PositiveInfinity}
            Using form = Host(input)
                input.BaseValues = New List(Of Double) From {5.0}
                Dim box = InputBox(input)
                box.Text = "1; 2"
                form.ValidateChildren()
                ' The space after the delimiter is accepted, and "1; 2" is read as two values.
                Assert.Equal({1.0, 2.0}, input.BaseValues)

                ' Set by the program, then the earlier values typed again.
                input.BaseValues = New List(Of Double) From {3.0}
                ' The text typed is the same as the earlier entry. It must still be taken, even
                ' though the program set other values in between.
                box.Text = "1; 2"
                form.ValidateChildren()
                Assert.Equal({1.0, 2.0}, input.BaseValues)
            End Using
        End Sub

        <Fact>
        Public Sub ListBoxShowsItsValuesInTheUnitOfANewConverter()
            ' As the split-charge windows' distances from the collar.
            Dim input As New UnitNumericDisplayDelimitedTextbox()
            Using form = Host(input)
                input.Units = New LengthConverter(LengthConverter.IDX_m, LengthConverter.IDX_ft)
                ' Once DisplayBaseUnits is turned off, the values show in the converter's display
                ' unit.
                input.DisplayBaseUnits = False
                input.Values = New List(Of Double) From {5.0, 12.0}
                Dim box = input.Controls.OfType(Of UnitNumericDelimitedTextbox)().Single()

                input.Units = New LengthConverter(LengthConverter.IDX_m, LengthConverter.IDX_mm)
                Assert.Equal("mm", input.Controls.OfType(Of Label)().Single().Text)
                ' 5 m and 12 m show as 5000 and 12000 mm. They are joined by ";" with no space,
                ' and the label shows the new unit.
                Assert.Equal("5000;12000", box.Text)
            End Using
        End Sub

        <Fact>
        Public Sub ColumnShowsTheUnitPickedForItWhileTheGridIsColumnSpecific()
            Dim column As New GridColumnDoubleWithUnits("Length") With {
                .UnitConverter = New LengthConverter(LengthConverter.IDX_m, LengthConverter.IDX_m),
                .DefaultMetricUnit = LengthConverter.IDX_m, .DefaultImperialUnit = LengthConverter.IDX_ft}
            Using grid As New AwesomeSupergrid()
                grid.PrimaryGrid.Columns.Add(column)
                grid.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific
                ' With the grid set to column-specific units, the unit picked for the column is
                ' the one it displays.
                column.ColumnSpecificUnit = LengthConverter.IDX_mm
                Assert.Equal(LengthConverter.IDX_mm, column.DisplayUnit)
                grid.Units = AwesomeGridEnumerations.GridUnits.Metric
                ' Metric grid units override the column's own pick with its DefaultMetricUnit.
                Assert.Equal(LengthConverter.IDX_m, column.DisplayUnit)
                grid.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific
                ' Going back to column-specific restores mm, so the pick survives the switch.
                Assert.Equal(LengthConverter.IDX_mm, column.DisplayUnit)
            End Using
        End Sub

        <Fact>
        Public Sub DashStylePickerReturnsTheStylePicked()
            Dim picker As New DashStyleItem() With {.SelectedDashStyle = DashStyle.Dot}
            Dim changed = 0
            AddHandler picker.SelectedDashChanged, Sub(s) changed += 1
            ' The entries sit two levels down in the picker's sub-items, and the one wanted is
            ' found by its Tag.
            Dim entry = picker.SubItems.Cast(Of BaseItem)().
                SelectMany(Function(c) c.SubItems.Cast(Of BaseItem)()).
                OfType(Of ButtonItem)().
                Single(Function(b) DashStyle.DashDot.Equals(b.Tag))
            entry.RaiseClick()
            Assert.Equal(DashStyle.DashDot, picker.SelectedDashStyle)
            ' One click raises SelectedDashChanged exactly once.
            Assert.Equal(1, changed)
        End Sub

        <Fact>
        Public Sub ColourPickerReturnsTheSwatchPickedWithTheOpacityItHad()
            ' The starting colour is blue with alpha 128, so the opacity carried over by a swatch
            ' can be seen.
            Dim picker As New CustomColorPickerButton() With {.Size = New Size(60, 22), .AllowNoColor = True}
            picker.SelectedColor = Color.FromArgb(128, 0, 0, 255)
            Dim changed = 0
            AddHandler picker.SelectedColorChanged, Sub(s, e) changed += 1
            ' A swatch is found by comparing ARGB values, two levels down in the picker's
            ' sub-items.
            Dim swatch = Function(argb As Color) picker.SubItems.Cast(Of BaseItem)().
                SelectMany(Function(c) c.SubItems.Cast(Of BaseItem)()).
                OfType(Of ColorItem)().
                First(Function(c) c.Color.ToArgb() = argb.ToArgb())

            swatch(Color.FromArgb(252, 0, 0)).RaiseClick()
            ' The picked red swatch keeps the alpha of 128 from the colour it replaced.
            Assert.Equal(Color.FromArgb(128, 252, 0, 0), picker.SelectedColor)
            Assert.Equal(1, changed)

            ' After "no colour" a swatch comes with its own opacity.
            picker.SubItems.OfType(Of NoColorItem)().Single().RaiseClick()
            Assert.Equal(0, picker.SelectedColor.A)
            swatch(Color.FromArgb(0, 255, 0)).RaiseClick()
            ' After "no colour" the alpha is 0, and a swatch picked then comes at full opacity,
            ' 255.
            Assert.Equal(Color.FromArgb(255, 0, 255, 0), picker.SelectedColor)
        End Sub

        <Fact>
        Public Sub NumericBoxRefusesTextThatIsNoNumberAndClampsToItsLimits()
            Dim box As New NumericTextBox() With {
                .ValidatingEventHandler = New DoubleValidatingEventHandler(),
                .MinMaxCompare = New DoubleMinMaxComparer() With {.MinimumValue = 0, .MaximumValue = 100}}
            Using form = Host(box)
                box.Value = 5
                box.Text = "abc"
                ' "abc" fails validation, and the earlier value of 5 is kept.
                Assert.False(form.ValidateChildren())
                Assert.Equal(5.0, box.Value)

                box.Text = "150"
                ' "150" passes validation, but it is clamped to the maximum of 100.
                Assert.True(form.ValidateChildren())
                Assert.Equal(100.0, box.Value)
            End Using
        End Sub

        <Fact>
        Public Sub NumberKeysTakeOneLeadingMinusAndOneSeparator()
            Dim keys As New DoubleKeyPressEventHandler()
            ' The minus sign and the decimal separator come from the current culture, so the cases
            ' hold whatever the test machine's locale.
            Dim minus = calmeZo.Utilities.Helpers.CultureHelper.GetNegativeSign()(0)
            Dim point = calmeZo.Utilities.Helpers.CultureHelper.GetNumberDecimalSeparator()(0)
            ' Each call gives the current text, the key, the caret position and a fourth argument
            ' that is 0 throughout. A digit at the end is taken, and a minus is taken at position
            ' 0.
            Assert.True(keys.ValidateCharacter("12", "3"c, 2, 0))
            Assert.True(keys.ValidateCharacter("12", minus, 0, 0))
            ' A minus is refused after the first character, and also when the text already starts
            ' with one.
            Assert.False(keys.ValidateCharacter("12", minus, 1, 0))
            Assert.False(keys.ValidateCharacter("-5", minus, 0, 0))
            Assert.True(keys.ValidateCharacter("1", point, 1, 0))
            ' A separator is taken after "1", but a second separator is refused, as is a letter.
            Assert.False(keys.ValidateCharacter("1" & point & "5", point, 3, 0))
            Assert.False(keys.ValidateCharacter("12", "a"c, 2, 0))
        End Sub

        <Fact>
        Public Sub ExplosivePickerListsItsEmptyEntryFirstAndPicksOrAddsExplosives()
            Dim anfo As New Explosive("ANFO", "ANFO", 850, 3.7, Nothing)
            Dim emulsion As New Explosive("EMU", "Emulsion", 1150, 3.0, Nothing)
            Dim picker As New ExplosiveComboBox() With {.EmptyItemText = "---"}
            Using form = Host(picker)
                ' The explosives are passed Emulsion first, but the list shows the empty entry
                ' first and ANFO before Emulsion.
                picker.Initialize({emulsion, anfo}, True)
                Assert.Equal({"---", "ANFO", "Emulsion"}, picker.Items.Cast(Of Object)().Select(Function(i) picker.GetItemText(i)))
                picker.SelectEmptyExplosive()
                Assert.True(picker.isEmptyExplosiveSelected)
                Assert.Null(picker.SelectedExplosive)

                ' Setting SelectedExplosive to an explosive already in the list picks that same
                ' instance.
                picker.SelectedExplosive = emulsion
                Assert.Same(emulsion, picker.SelectedExplosive)
                ' One the list lacks is added and picked.
                Dim heavy As New Explosive("HA", "Heavy ANFO", 1200, 3.2, Nothing)
                picker.SelectedExplosive = heavy
                Assert.Same(heavy, picker.SelectedExplosive)
                ' The list now has four entries: the empty entry, the two explosives passed in,
                ' and the one just added.
                Assert.Equal(4, picker.Items.Count)
            End Using
        End Sub

        <Fact>
        Public Sub DetonatorAndPrimerPickersListTheirEmptyEntryFirst()
            ' Both pickers are filled from the repository at the default database path.
            Dim repository As New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            repository.Load()
            Dim detonators As New DetonatorComboBox() With {.EmptyItemText = "---"}
            Dim primers As New PrimerComboBox() With {.EmptyItemText = "---"}
            Using detonatorForm = Host(detonators), primerForm = Host(primers)
                detonators.Initialize(repository.Detonators.Items, True)
                primers.Initialize(repository.Primers.Items, True)
                For Each picker As ComboBox In {detonators, primers}
                    Assert.Equal("---", picker.GetItemText(picker.Items(0)))
                    ' Each list must hold at least one real entry after its empty entry.
                    Assert.True(picker.Items.Count > 1)
                Next
                detonators.SelectEmptyDetonator()
                primers.SelectEmptyPrimer()
                Assert.True(detonators.isEmptyDetonatorSelected)
                Assert.True(primers.isEmptyPrimerSelected)
            End Using
        End Sub

        <Fact>
        Public Sub EnumerationBoxOfAWindowShowsTheDescriptionsOfItsValues()
            ' The move-rings window opened from the ring-set tools.
            Using window As New Aegis.MainWindow.RibbonWindow()
                ' The RibbonWindow test helper opens the MoveRings form through its menu item, and
                ' Inner finds the enumeration box inside that form.
                Dim form = window.Click(Of Global.Aegis.MoveRings)("moveRingsMenuItem")
                Dim box = Aegis.MainWindow.RibbonWindow.Inner(Of EnumerationComboBox)(form)
                ' Each MeasureFrom value is boxed as an Enum so that its description can be read
                ' with GetEnumDescription.
                Dim descriptions = [Enum].GetValues(GetType(Global.Aegis.MoveRings.MeasureFrom)).Cast(Of [Enum])().Select(Function(v) Global.UUBase.LocalizableDescriptionAttribute.GetEnumDescription(v, 0))
                Assert.Equal(descriptions, box.Items.Cast(Of Object)().Select(Function(i) box.GetItemText(i)))
                ' The box lists the descriptions in the enumeration's value order and shows the
                ' first one as its text.
                Assert.Equal(descriptions.First(), box.Text)
            End Using
        End Sub

    End Class

End Namespace
