Imports System
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyRingPlanes
    Inherits ChildFormSuperClass

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
    Private components As System.ComponentModel.IContainer

    'Requerido por el Diseñador de Windows Forms
    ' NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    ' Se puede modificar usando el Diseñador de Windows Forms.  
    ' No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CopyRingPlanes))
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.AbortButton = New DevComponents.DotNetBar.ButtonX()
        Me.StopeRingTree = New Aegis.CopyRingPlaneTreeControl()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'AbortButton
        '
        Me.AbortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AbortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.AbortButton, "AbortButton")
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'StopeRingTree
        '
        Me.StopeRingTree.CheckBoxes = True
        Me.StopeRingTree.DisplayEmptyRings = True
        Me.StopeRingTree.DisplayHoles = False
        resources.ApplyResources(Me.StopeRingTree, "StopeRingTree")
        Me.StopeRingTree.Name = "StopeRingTree"
        Me.StopeRingTree.Stopes = Nothing
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.OKButton)
        Me.GradientPanel1.Controls.Add(Me.StopeRingTree)
        Me.GradientPanel1.Controls.Add(Me.AbortButton)
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'CopyRingPlanes
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.AbortButton
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CopyRingPlanes"
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AbortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StopeRingTree As CopyRingPlaneTreeControl
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
End Class
