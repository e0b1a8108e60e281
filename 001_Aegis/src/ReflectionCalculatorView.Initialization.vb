Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    ''' <summary>
    ''' Created on first read, so callers always get a controller and never see Nothing.
    ''' </summary>
    Public ReadOnly Property Controller As ReflectionController
        Get
            ' Handlers are attached only when a controller is taken, so reading this
            ' property again never subscribes twice.
            If _controller Is Nothing Then Attach(New ReflectionController())

            Return DirectCast(_controller, ReflectionController)
        End Get
    End Property

    Private Sub Attach(controller As ReflectionController)
        _controller = controller
        AddHandler controller.CalculationsUpdated, AddressOf OnModelChanged
        AddHandler controller.PropertyChanged, AddressOf Controller_PropertyChanged
    End Sub

    Private Sub InitializeView()
        InitializeLayout()
        ' The order of these items fixes what each index means: 0 is charge weight and 1 is charge
        ' energy.
        ScalingCombo.Items.Add(My.Resources.UI_Strings.str_CHARGE_WEIGHT3)
        ScalingCombo.Items.Add(My.Resources.UI_Strings.str_CHARGE_ENERGY)
        ' Charge weight scaling is selected by default.
        ScalingCombo.SelectedIndex = 0
        DoubleLogChartControl1.CanBeReflected = True

        ' PPV is kept off this chart, and reflection stays enabled.
        DoubleLogChartControl1.IsPPVShown = False
        DoubleLogChartControl1.CanBeReflected = True

        InitializeUserControls()
    End Sub

    Private Sub InitializeUserControls()
        ' Repository Serialization. Explosive combobox is always loaded in this view, because hyperbolic or profile data are related to explosive
        With cbo_explosive
            .Initialize(_global.ActiveRepository.Explosives.Items, DisplayBaseUnits)
        End With

        ' This is subscribed after Initialize, so selection changes raised while the list is
        ' filled do not reach OnExplosiveComboBoxChanged.
        AddHandler cbo_explosive.SelectedIndexChanged, AddressOf cbo_explosive_SelectedIndexChanged

        ' Rocks come from the same active repository and use the same display units as the
        ' explosives.
        cbo_rock.Initialize(_global.ActiveRepository.Rocks.Items, DisplayBaseUnits)

        ' This follows the same order as the explosive combo, so the rock handler only sees
        ' changes made after loading.
        AddHandler cbo_rock.SelectedIndexChanged, AddressOf cbo_rock_SelectedIndexChanged
    End Sub

End Class
