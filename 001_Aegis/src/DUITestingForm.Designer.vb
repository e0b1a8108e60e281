<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DUITestingForm
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DUITestingForm))
        Me.DoubleUnitInput31 = New CalteNor.DoubleUnitInput3()
        Me.DoubleUnitInput32 = New CalteNor.DoubleUnitInput3()
        Me.DoubleUnitInput33 = New CalteNor.DoubleUnitInput3()
        Me.DoubleUnitInput34 = New CalteNor.DoubleUnitInput3()
        Me.DoubleUnitInput36 = New CalteNor.DoubleUnitInput3()
        Me.ReflectionLabel1 = New DevComponents.DotNetBar.Controls.ReflectionLabel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleUnitInput37 = New CalteNor.DoubleUnitInput3()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleUnitInput38 = New CalteNor.DoubleUnitInput3()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleUnitInput39 = New CalteNor.DoubleUnitInput3()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleUnitInput310 = New CalteNor.DoubleUnitInput3()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleUnitInput311 = New CalteNor.DoubleUnitInput3()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleUnitInput35 = New CalteNor.DoubleUnitInput3()
        Me.SuspendLayout()
        '
        'DoubleUnitInput31
        '
        Me.DoubleUnitInput31.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput31.BaseValue = 2.0R
        Me.DoubleUnitInput31.DisplayValue = 2.0R
        Me.DoubleUnitInput31.IsInputReadOnly = False
        Me.DoubleUnitInput31.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput31.Location = New System.Drawing.Point(140, 91)
        Me.DoubleUnitInput31.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput31.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput31.Name = "DoubleUnitInput31"
        Me.DoubleUnitInput31.PushButtonImage = CType(resources.GetObject("DoubleUnitInput31.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput31.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput31.TabIndex = 0
        '
        'DoubleUnitInput32
        '
        Me.DoubleUnitInput32.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput32.BaseValue = 2.0R
        Me.DoubleUnitInput32.DisplayValue = 2.0R
        Me.DoubleUnitInput32.IsInputReadOnly = True
        Me.DoubleUnitInput32.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput32.Location = New System.Drawing.Point(140, 143)
        Me.DoubleUnitInput32.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput32.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput32.Name = "DoubleUnitInput32"
        Me.DoubleUnitInput32.PushButtonImage = CType(resources.GetObject("DoubleUnitInput32.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput32.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput32.TabIndex = 1
        '
        'DoubleUnitInput33
        '
        Me.DoubleUnitInput33.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput33.BaseValue = 2.0R
        Me.DoubleUnitInput33.DisplayState = CalteNor.IDisplayErrorHighlight.State.Errors
        Me.DoubleUnitInput33.DisplayValue = 2.0R
        Me.DoubleUnitInput33.InitialValue = 2.0R
        Me.DoubleUnitInput33.IsInputReadOnly = False
        Me.DoubleUnitInput33.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput33.Location = New System.Drawing.Point(140, 221)
        Me.DoubleUnitInput33.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput33.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput33.Name = "DoubleUnitInput33"
        Me.DoubleUnitInput33.PushButtonImage = CType(resources.GetObject("DoubleUnitInput33.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput33.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput33.TabIndex = 2
        '
        'DoubleUnitInput34
        '
        Me.DoubleUnitInput34.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput34.BaseValue = 2.0R
        Me.DoubleUnitInput34.DisplayValue = 2.0R
        Me.DoubleUnitInput34.InitialValue = 2.0R
        Me.DoubleUnitInput34.IntialValueHighlight = True
        Me.DoubleUnitInput34.IsInputReadOnly = False
        Me.DoubleUnitInput34.isZeroDisplayed = False
        Me.DoubleUnitInput34.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput34.Location = New System.Drawing.Point(140, 195)
        Me.DoubleUnitInput34.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput34.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput34.Name = "DoubleUnitInput34"
        Me.DoubleUnitInput34.PushButtonImage = CType(resources.GetObject("DoubleUnitInput34.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput34.ShowRequiredInputHighlight = True
        Me.DoubleUnitInput34.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput34.TabIndex = 3
        '
        'DoubleUnitInput36
        '
        Me.DoubleUnitInput36.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput36.InitialValue = 0.0R
        Me.DoubleUnitInput36.IsInputReadOnly = False
        Me.DoubleUnitInput36.isNaNDisplayed = False
        Me.DoubleUnitInput36.isZeroDisplayed = False
        Me.DoubleUnitInput36.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput36.Location = New System.Drawing.Point(140, 169)
        Me.DoubleUnitInput36.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput36.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput36.Name = "DoubleUnitInput36"
        Me.DoubleUnitInput36.PushButtonImage = CType(resources.GetObject("DoubleUnitInput36.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput36.ShowRequiredInputHighlight = True
        Me.DoubleUnitInput36.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput36.TabIndex = 5
        Me.DoubleUnitInput36.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'ReflectionLabel1
        '
        '
        '
        '
        Me.ReflectionLabel1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ReflectionLabel1.Location = New System.Drawing.Point(12, 12)
        Me.ReflectionLabel1.Name = "ReflectionLabel1"
        Me.ReflectionLabel1.Size = New System.Drawing.Size(299, 70)
        Me.ReflectionLabel1.TabIndex = 6
        Me.ReflectionLabel1.Text = "Due to the complicate nature of the code, some tests are manual and you have to m" & _
            "anually test whether the controls true.The test can be done by switching focus b" & _
            "etween controls. "
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(12, 88)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(96, 23)
        Me.LabelX1.TabIndex = 7
        Me.LabelX1.Text = "Test 1:Default"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(12, 140)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(96, 23)
        Me.LabelX2.TabIndex = 8
        Me.LabelX2.Text = "Test 2:ReadOnly"
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(12, 169)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(123, 23)
        Me.LabelX3.TabIndex = 9
        Me.LabelX3.Text = "Test 3:Empty Display"
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(12, 195)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(96, 23)
        Me.LabelX5.TabIndex = 11
        Me.LabelX5.Text = "Test 4:Initial"
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(12, 221)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(96, 23)
        Me.LabelX6.TabIndex = 12
        Me.LabelX6.Text = "Test 5:Highlighted"
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(12, 247)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(96, 23)
        Me.LabelX7.TabIndex = 14
        Me.LabelX7.Text = "Test 6:Units"
        '
        'DoubleUnitInput37
        '
        Me.DoubleUnitInput37.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput37.BaseValue = 2.0R
        Me.DoubleUnitInput37.DisplayState = CalteNor.IDisplayErrorHighlight.State.Errors
        Me.DoubleUnitInput37.DisplayValue = 2.0R
        Me.DoubleUnitInput37.InitialValue = 2.0R
        Me.DoubleUnitInput37.IsInputReadOnly = False
        Me.DoubleUnitInput37.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput37.Location = New System.Drawing.Point(140, 247)
        Me.DoubleUnitInput37.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput37.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput37.Name = "DoubleUnitInput37"
        Me.DoubleUnitInput37.PushButtonImage = CType(resources.GetObject("DoubleUnitInput37.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput37.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput37.TabIndex = 13
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(12, 273)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(96, 23)
        Me.LabelX8.TabIndex = 16
        Me.LabelX8.Text = "Test 7:Default"
        '
        'DoubleUnitInput38
        '
        Me.DoubleUnitInput38.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput38.BaseValue = 2.0R
        Me.DoubleUnitInput38.DisplayState = CalteNor.IDisplayErrorHighlight.State.Errors
        Me.DoubleUnitInput38.DisplayValue = 2.0R
        Me.DoubleUnitInput38.InitialValue = 2.0R
        Me.DoubleUnitInput38.IsInputReadOnly = False
        Me.DoubleUnitInput38.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput38.Location = New System.Drawing.Point(140, 273)
        Me.DoubleUnitInput38.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput38.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput38.Name = "DoubleUnitInput38"
        Me.DoubleUnitInput38.PushButtonImage = CType(resources.GetObject("DoubleUnitInput38.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput38.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput38.TabIndex = 15
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(12, 351)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(122, 23)
        Me.LabelX9.TabIndex = 22
        Me.LabelX9.Text = "Test 9:Units"
        '
        'DoubleUnitInput39
        '
        Me.DoubleUnitInput39.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput39.BaseValue = 2.0R
        Me.DoubleUnitInput39.DisplayState = CalteNor.IDisplayErrorHighlight.State.Errors
        Me.DoubleUnitInput39.DisplayValue = 2.0R
        Me.DoubleUnitInput39.InitialValue = 2.0R
        Me.DoubleUnitInput39.IsInputReadOnly = True
        Me.DoubleUnitInput39.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput39.Location = New System.Drawing.Point(140, 351)
        Me.DoubleUnitInput39.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput39.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput39.Name = "DoubleUnitInput39"
        Me.DoubleUnitInput39.PushButtonImage = CType(resources.GetObject("DoubleUnitInput39.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput39.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput39.TabIndex = 21
        '
        'LabelX10
        '
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Location = New System.Drawing.Point(12, 325)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(122, 23)
        Me.LabelX10.TabIndex = 20
        Me.LabelX10.Text = "Test 8:ReadOnly"
        '
        'DoubleUnitInput310
        '
        Me.DoubleUnitInput310.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput310.BaseValue = 2.0R
        Me.DoubleUnitInput310.DisplayState = CalteNor.IDisplayErrorHighlight.State.Errors
        Me.DoubleUnitInput310.DisplayValue = 2.0R
        Me.DoubleUnitInput310.InitialValue = 2.0R
        Me.DoubleUnitInput310.IsInputReadOnly = True
        Me.DoubleUnitInput310.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput310.Location = New System.Drawing.Point(140, 325)
        Me.DoubleUnitInput310.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput310.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput310.Name = "DoubleUnitInput310"
        Me.DoubleUnitInput310.PushButtonImage = CType(resources.GetObject("DoubleUnitInput310.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput310.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput310.TabIndex = 19
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Location = New System.Drawing.Point(12, 299)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(96, 23)
        Me.LabelX11.TabIndex = 18
        Me.LabelX11.Text = "Test 7:Disabled"
        '
        'DoubleUnitInput311
        '
        Me.DoubleUnitInput311.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput311.BaseValue = 2.0R
        Me.DoubleUnitInput311.DisplayState = CalteNor.IDisplayErrorHighlight.State.Errors
        Me.DoubleUnitInput311.DisplayValue = 2.0R
        Me.DoubleUnitInput311.InitialValue = 2.0R
        Me.DoubleUnitInput311.IsInputReadOnly = True
        Me.DoubleUnitInput311.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput311.Location = New System.Drawing.Point(140, 299)
        Me.DoubleUnitInput311.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput311.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput311.Name = "DoubleUnitInput311"
        Me.DoubleUnitInput311.PushButtonImage = CType(resources.GetObject("DoubleUnitInput311.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput311.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput311.TabIndex = 17
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(12, 415)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(128, 23)
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX1.TabIndex = 25
        Me.ButtonX1.Text = "Disable All"
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(12, 114)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(96, 23)
        Me.LabelX4.TabIndex = 27
        Me.LabelX4.Text = "Immutable"
        '
        'DoubleUnitInput35
        '
        Me.DoubleUnitInput35.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput35.BaseValue = 2.0R
        Me.DoubleUnitInput35.DisplayValue = 2.0R
        Me.DoubleUnitInput35.HideTextWhenDisabled = True
        Me.DoubleUnitInput35.IsInputReadOnly = False
        Me.DoubleUnitInput35.LeaveSpaceForPushButton = False
        Me.DoubleUnitInput35.Location = New System.Drawing.Point(140, 117)
        Me.DoubleUnitInput35.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput35.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput35.Name = "DoubleUnitInput35"
        Me.DoubleUnitInput35.PushButtonImage = CType(resources.GetObject("DoubleUnitInput35.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput35.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput35.TabIndex = 26
        '
        'DUITestingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 450)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.DoubleUnitInput35)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.DoubleUnitInput39)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.DoubleUnitInput310)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.DoubleUnitInput311)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.DoubleUnitInput38)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.DoubleUnitInput37)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.ReflectionLabel1)
        Me.Controls.Add(Me.DoubleUnitInput36)
        Me.Controls.Add(Me.DoubleUnitInput34)
        Me.Controls.Add(Me.DoubleUnitInput33)
        Me.Controls.Add(Me.DoubleUnitInput32)
        Me.Controls.Add(Me.DoubleUnitInput31)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(323, 489)
        Me.Name = "DUITestingForm"
        Me.Text = "DUITestingForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DoubleUnitInput31 As CalteNor.DoubleUnitInput3
    Friend WithEvents DoubleUnitInput32 As CalteNor.DoubleUnitInput3
    Friend WithEvents DoubleUnitInput33 As CalteNor.DoubleUnitInput3
    Friend WithEvents DoubleUnitInput34 As CalteNor.DoubleUnitInput3
    Friend WithEvents DoubleUnitInput36 As CalteNor.DoubleUnitInput3
    Friend WithEvents ReflectionLabel1 As DevComponents.DotNetBar.Controls.ReflectionLabel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput37 As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput38 As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput39 As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput310 As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput311 As CalteNor.DoubleUnitInput3
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput35 As CalteNor.DoubleUnitInput3

End Class
