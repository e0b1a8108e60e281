<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class slot_blast
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents ScenariosTree As SelectableRingObjectsTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ExplosiveCombobox As System.Windows.Forms.ComboBox
    Friend WithEvents PrimerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DetonatorCombobox As System.Windows.Forms.ComboBox
    Friend WithEvents CreateBlastAndIsosurfaceButton As System.Windows.Forms.Button
    Friend WithEvents SearchVolumeButton As System.Windows.Forms.Button
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents GroupPanel5 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents DeleteBlastsButton As System.Windows.Forms.Button
    Friend WithEvents BlastListBox As System.Windows.Forms.ListBox
    Friend WithEvents RefreshBlastsButton As System.Windows.Forms.Button
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents TabControl1 As DevComponents.DotNetBar.TabControl
    Friend WithEvents TabControlPanel4 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabItem4 As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel3 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabItem3 As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel1 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabItem1 As DevComponents.DotNetBar.TabItem
    Friend WithEvents gp_meshing As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ColorCombobox1 As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents isoDistanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents resolutionUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents IntactVolumeAdjustmentFactorTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents VolumeToleranceTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents SearchVolumeTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SwellFactorTextbox As System.Windows.Forms.TextBox
    Friend WithEvents TabControlPanel2 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents StemmingTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChargeCollarTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PlugDistanceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MinimumChargeLengthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BlastFromChargesButton As System.Windows.Forms.Button
    Friend WithEvents RemoveChargesButton As System.Windows.Forms.Button
    Friend WithEvents AddChargesButton As System.Windows.Forms.Button
    Friend WithEvents TabItem2 As DevComponents.DotNetBar.TabItem
    Friend WithEvents LogTextbox As System.Windows.Forms.TextBox
    Friend WithEvents VolumeFromChargesButton As System.Windows.Forms.Button
    Friend WithEvents VolumeSummaryButton As System.Windows.Forms.Button
    Friend WithEvents ChangeProductsButton As System.Windows.Forms.Button
    Friend WithEvents AddTimeDeltaButton As Button

    Private _scenario As Scenario
    Private _viewport As UU_CAD.CADViewportControl
    Protected _global As GlobalSettings
    Protected _globalBindings As CalteNor.Common.Databinding.RecursiveDataBindingController
    Private _cancellationTokenSource As System.Threading.CancellationTokenSource
    Private _lastMessage As String
    Private _progressValue As Integer
End Class
