<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitConversionTest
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UnitConversionTest))
        Me.AreaInput = New CalteNor.DoubleUnitInput3()
        Me.BulkEnergyInput = New CalteNor.DoubleUnitInput3()
        Me.DensityInput = New CalteNor.DoubleUnitInput3()
        Me.EnergyInput = New CalteNor.DoubleUnitInput3()
        Me.LengthInput = New CalteNor.DoubleUnitInput3()
        Me.LinearMassDensityInput = New CalteNor.DoubleUnitInput3()
        Me.WeightInput = New CalteNor.DoubleUnitInput3()
        Me.VolumeInput = New CalteNor.DoubleUnitInput3()
        Me.VelocityInput = New CalteNor.DoubleUnitInput3()
        Me.TimeInput = New CalteNor.DoubleUnitInput3()
        Me.SpecificVolumeInput = New CalteNor.DoubleUnitInput3()
        Me.PressureInput = New CalteNor.DoubleUnitInput3()
        Me.WeightEnergyInput = New CalteNor.DoubleUnitInput3()
        Me.TemperatureInput = New CalteNor.DoubleUnitInput3()
        Me.PercentInput = New CalteNor.DoubleUnitInput3()
        Me.SuspendLayout()
        '
        'AreaInput
        '
        Me.AreaInput.BackColor = System.Drawing.Color.Transparent
        Me.AreaInput.IsInputReadOnly = False
        Me.AreaInput.Location = New System.Drawing.Point(12, 12)
        Me.AreaInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.AreaInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.AreaInput.Name = "AreaInput"
        Me.AreaInput.PushButtonImage = CType(resources.GetObject("AreaInput.PushButtonImage"), System.Drawing.Image)
        Me.AreaInput.Size = New System.Drawing.Size(148, 20)
        Me.AreaInput.TabIndex = 0
        Me.AreaInput.UnitSelectionEnabled = True
        '
        'BulkEnergyInput
        '
        Me.BulkEnergyInput.BackColor = System.Drawing.Color.Transparent
        Me.BulkEnergyInput.IsInputReadOnly = False
        Me.BulkEnergyInput.Location = New System.Drawing.Point(12, 38)
        Me.BulkEnergyInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.BulkEnergyInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.BulkEnergyInput.Name = "BulkEnergyInput"
        Me.BulkEnergyInput.PushButtonImage = CType(resources.GetObject("BulkEnergyInput.PushButtonImage"), System.Drawing.Image)
        Me.BulkEnergyInput.Size = New System.Drawing.Size(148, 20)
        Me.BulkEnergyInput.TabIndex = 1
        Me.BulkEnergyInput.UnitSelectionEnabled = True
        '
        'DensityInput
        '
        Me.DensityInput.BackColor = System.Drawing.Color.Transparent
        Me.DensityInput.IsInputReadOnly = False
        Me.DensityInput.Location = New System.Drawing.Point(12, 64)
        Me.DensityInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DensityInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DensityInput.Name = "DensityInput"
        Me.DensityInput.PushButtonImage = CType(resources.GetObject("DensityInput.PushButtonImage"), System.Drawing.Image)
        Me.DensityInput.Size = New System.Drawing.Size(148, 20)
        Me.DensityInput.TabIndex = 2
        Me.DensityInput.UnitSelectionEnabled = True
        '
        'EnergyInput
        '
        Me.EnergyInput.BackColor = System.Drawing.Color.Transparent
        Me.EnergyInput.IsInputReadOnly = False
        Me.EnergyInput.Location = New System.Drawing.Point(12, 90)
        Me.EnergyInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.EnergyInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.EnergyInput.Name = "EnergyInput"
        Me.EnergyInput.PushButtonImage = CType(resources.GetObject("EnergyInput.PushButtonImage"), System.Drawing.Image)
        Me.EnergyInput.Size = New System.Drawing.Size(148, 20)
        Me.EnergyInput.TabIndex = 3
        Me.EnergyInput.UnitSelectionEnabled = True
        '
        'LengthInput
        '
        Me.LengthInput.BackColor = System.Drawing.Color.Transparent
        Me.LengthInput.IsInputReadOnly = False
        Me.LengthInput.Location = New System.Drawing.Point(12, 116)
        Me.LengthInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.LengthInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.LengthInput.Name = "LengthInput"
        Me.LengthInput.PushButtonImage = CType(resources.GetObject("LengthInput.PushButtonImage"), System.Drawing.Image)
        Me.LengthInput.Size = New System.Drawing.Size(148, 20)
        Me.LengthInput.TabIndex = 4
        Me.LengthInput.UnitSelectionEnabled = True
        '
        'LinearMassDensityInput
        '
        Me.LinearMassDensityInput.BackColor = System.Drawing.Color.Transparent
        Me.LinearMassDensityInput.IsInputReadOnly = False
        Me.LinearMassDensityInput.Location = New System.Drawing.Point(12, 142)
        Me.LinearMassDensityInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.LinearMassDensityInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.LinearMassDensityInput.Name = "LinearMassDensityInput"
        Me.LinearMassDensityInput.PushButtonImage = CType(resources.GetObject("LinearMassDensityInput.PushButtonImage"), System.Drawing.Image)
        Me.LinearMassDensityInput.Size = New System.Drawing.Size(148, 20)
        Me.LinearMassDensityInput.TabIndex = 5
        Me.LinearMassDensityInput.UnitSelectionEnabled = True
        '
        'WeightInput
        '
        Me.WeightInput.BackColor = System.Drawing.Color.Transparent
        Me.WeightInput.IsInputReadOnly = False
        Me.WeightInput.Location = New System.Drawing.Point(166, 168)
        Me.WeightInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.WeightInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.WeightInput.Name = "WeightInput"
        Me.WeightInput.PushButtonImage = CType(resources.GetObject("WeightInput.PushButtonImage"), System.Drawing.Image)
        Me.WeightInput.Size = New System.Drawing.Size(148, 20)
        Me.WeightInput.TabIndex = 11
        Me.WeightInput.UnitSelectionEnabled = True
        '
        'VolumeInput
        '
        Me.VolumeInput.BackColor = System.Drawing.Color.Transparent
        Me.VolumeInput.IsInputReadOnly = False
        Me.VolumeInput.Location = New System.Drawing.Point(166, 142)
        Me.VolumeInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.VolumeInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.VolumeInput.Name = "VolumeInput"
        Me.VolumeInput.PushButtonImage = CType(resources.GetObject("VolumeInput.PushButtonImage"), System.Drawing.Image)
        Me.VolumeInput.Size = New System.Drawing.Size(148, 20)
        Me.VolumeInput.TabIndex = 10
        Me.VolumeInput.UnitSelectionEnabled = True
        '
        'VelocityInput
        '
        Me.VelocityInput.BackColor = System.Drawing.Color.Transparent
        Me.VelocityInput.IsInputReadOnly = False
        Me.VelocityInput.Location = New System.Drawing.Point(166, 116)
        Me.VelocityInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.VelocityInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.VelocityInput.Name = "VelocityInput"
        Me.VelocityInput.PushButtonImage = CType(resources.GetObject("VelocityInput.PushButtonImage"), System.Drawing.Image)
        Me.VelocityInput.Size = New System.Drawing.Size(148, 20)
        Me.VelocityInput.TabIndex = 9
        Me.VelocityInput.UnitSelectionEnabled = True
        '
        'TimeInput
        '
        Me.TimeInput.BackColor = System.Drawing.Color.Transparent
        Me.TimeInput.IsInputReadOnly = False
        Me.TimeInput.Location = New System.Drawing.Point(166, 90)
        Me.TimeInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.TimeInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.TimeInput.Name = "TimeInput"
        Me.TimeInput.PushButtonImage = CType(resources.GetObject("TimeInput.PushButtonImage"), System.Drawing.Image)
        Me.TimeInput.Size = New System.Drawing.Size(148, 20)
        Me.TimeInput.TabIndex = 8
        Me.TimeInput.UnitSelectionEnabled = True
        '
        'SpecificVolumeInput
        '
        Me.SpecificVolumeInput.BackColor = System.Drawing.Color.Transparent
        Me.SpecificVolumeInput.IsInputReadOnly = False
        Me.SpecificVolumeInput.Location = New System.Drawing.Point(166, 38)
        Me.SpecificVolumeInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.SpecificVolumeInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.SpecificVolumeInput.Name = "SpecificVolumeInput"
        Me.SpecificVolumeInput.PushButtonImage = CType(resources.GetObject("SpecificVolumeInput.PushButtonImage"), System.Drawing.Image)
        Me.SpecificVolumeInput.Size = New System.Drawing.Size(148, 20)
        Me.SpecificVolumeInput.TabIndex = 7
        Me.SpecificVolumeInput.UnitSelectionEnabled = True
        '
        'PressureInput
        '
        Me.PressureInput.BackColor = System.Drawing.Color.Transparent
        Me.PressureInput.IsInputReadOnly = False
        Me.PressureInput.Location = New System.Drawing.Point(166, 12)
        Me.PressureInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.PressureInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.PressureInput.Name = "PressureInput"
        Me.PressureInput.PushButtonImage = CType(resources.GetObject("PressureInput.PushButtonImage"), System.Drawing.Image)
        Me.PressureInput.Size = New System.Drawing.Size(148, 20)
        Me.PressureInput.TabIndex = 6
        Me.PressureInput.UnitSelectionEnabled = True
        '
        'WeightEnergyInput
        '
        Me.WeightEnergyInput.BackColor = System.Drawing.Color.Transparent
        Me.WeightEnergyInput.IsInputReadOnly = False
        Me.WeightEnergyInput.Location = New System.Drawing.Point(166, 194)
        Me.WeightEnergyInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.WeightEnergyInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.WeightEnergyInput.Name = "WeightEnergyInput"
        Me.WeightEnergyInput.PushButtonImage = CType(resources.GetObject("WeightEnergyInput.PushButtonImage"), System.Drawing.Image)
        Me.WeightEnergyInput.Size = New System.Drawing.Size(148, 20)
        Me.WeightEnergyInput.TabIndex = 12
        Me.WeightEnergyInput.UnitSelectionEnabled = True
        '
        'TemperatureInput
        '
        Me.TemperatureInput.BackColor = System.Drawing.Color.Transparent
        Me.TemperatureInput.IsInputReadOnly = False
        Me.TemperatureInput.Location = New System.Drawing.Point(166, 64)
        Me.TemperatureInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.TemperatureInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.TemperatureInput.Name = "TemperatureInput"
        Me.TemperatureInput.PushButtonImage = CType(resources.GetObject("TemperatureInput.PushButtonImage"), System.Drawing.Image)
        Me.TemperatureInput.Size = New System.Drawing.Size(148, 20)
        Me.TemperatureInput.TabIndex = 14
        Me.TemperatureInput.UnitSelectionEnabled = True
        '
        'PercentInput
        '
        Me.PercentInput.BackColor = System.Drawing.Color.Transparent
        Me.PercentInput.IsInputReadOnly = False
        Me.PercentInput.Location = New System.Drawing.Point(12, 168)
        Me.PercentInput.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.PercentInput.MinimumSize = New System.Drawing.Size(0, 20)
        Me.PercentInput.Name = "PercentInput"
        Me.PercentInput.PushButtonImage = CType(resources.GetObject("PercentInput.PushButtonImage"), System.Drawing.Image)
        Me.PercentInput.Size = New System.Drawing.Size(148, 20)
        Me.PercentInput.TabIndex = 15
        Me.PercentInput.UnitSelectionEnabled = True
        '
        'UnitConversionTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(847, 430)
        Me.Controls.Add(Me.PercentInput)
        Me.Controls.Add(Me.TemperatureInput)
        Me.Controls.Add(Me.WeightEnergyInput)
        Me.Controls.Add(Me.WeightInput)
        Me.Controls.Add(Me.VolumeInput)
        Me.Controls.Add(Me.VelocityInput)
        Me.Controls.Add(Me.TimeInput)
        Me.Controls.Add(Me.SpecificVolumeInput)
        Me.Controls.Add(Me.PressureInput)
        Me.Controls.Add(Me.LinearMassDensityInput)
        Me.Controls.Add(Me.LengthInput)
        Me.Controls.Add(Me.EnergyInput)
        Me.Controls.Add(Me.DensityInput)
        Me.Controls.Add(Me.BulkEnergyInput)
        Me.Controls.Add(Me.AreaInput)
        Me.Name = "UnitConversionTest"
        Me.Text = "UnitConversionTest"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents AreaInput As CalteNor.DoubleUnitInput3
    Friend WithEvents BulkEnergyInput As CalteNor.DoubleUnitInput3
    Friend WithEvents DensityInput As CalteNor.DoubleUnitInput3
    Friend WithEvents EnergyInput As CalteNor.DoubleUnitInput3
    Friend WithEvents LengthInput As CalteNor.DoubleUnitInput3
    Friend WithEvents LinearMassDensityInput As CalteNor.DoubleUnitInput3
    Friend WithEvents WeightInput As CalteNor.DoubleUnitInput3
    Friend WithEvents VolumeInput As CalteNor.DoubleUnitInput3
    Friend WithEvents VelocityInput As CalteNor.DoubleUnitInput3
    Friend WithEvents TimeInput As CalteNor.DoubleUnitInput3
    Friend WithEvents SpecificVolumeInput As CalteNor.DoubleUnitInput3
    Friend WithEvents PressureInput As CalteNor.DoubleUnitInput3
    Friend WithEvents WeightEnergyInput As CalteNor.DoubleUnitInput3
    Friend WithEvents TemperatureInput As CalteNor.DoubleUnitInput3
    Friend WithEvents PercentInput As CalteNor.DoubleUnitInput3
End Class
