Namespace Stroma.Grid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class GridControl
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Required designer variable.
	''' </summary>
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Clean up any resources being used.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(disposing As Boolean)
		Try
			If disposing AndAlso (components IsNot Nothing) Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	#Region "Windows Form Designer generated code"

	''' <summary>
	''' Required method for Designer support - do not modify
	''' the contents of this method with the code editor.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.UU_UnitGrid1 = New Global.Stroma.Grid.Controls.UnitSuperGrid()
		Me.SuspendLayout()
		'
		'UU_UnitGrid1
		'
		Me.UU_UnitGrid1.AllowEdit = True
		Me.UU_UnitGrid1.MultiSelect = True
		Me.UU_UnitGrid1.CheckBoxes = False
		Me.UU_UnitGrid1.DisplayBaseUnits = False
		Me.UU_UnitGrid1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.UU_UnitGrid1.ForeColor = System.Drawing.Color.Black
		Me.UU_UnitGrid1.LicenseKey = "YOUR-LICENSE-KEY"
		Me.UU_UnitGrid1.Location = New System.Drawing.Point(0, 0)
		Me.UU_UnitGrid1.Name = "UU_UnitGrid1"
		Me.UU_UnitGrid1.PrimaryGrid.UseAlternateRowStyle = True
		Me.UU_UnitGrid1.Size = New System.Drawing.Size(102, 94)
		Me.UU_UnitGrid1.TabIndex = 0
		'
		'GridControl
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.UU_UnitGrid1)
		Me.Name = "GridControl"
		Me.Size = New System.Drawing.Size(102, 94)
		Me.ResumeLayout(False)
	End Sub

	''' <summary>
	''' Represents a unit-enabled SuperGrid control
	''' </summary>
	Friend WithEvents UU_UnitGrid1 As Global.Stroma.Grid.Controls.UnitSuperGrid

	#End Region
End Class
End Namespace
