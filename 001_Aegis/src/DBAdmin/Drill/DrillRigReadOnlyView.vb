' Declares the controls and private state of a designer-generated partial child form: a toolbar
' button, two text boxes and a tooltip, plus fields holding a drill rig and two closing flags.
' Disposal releases the designer's component container before base form cleanup.
Imports CalteNor.Common.BindingComponents
Imports UUBase.CodeCommon.Validation
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports Serilog

Namespace DBAdmin.Drill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DrillRigReadOnlyView
    Inherits Aegis.ChildFormSuperClass
    Implements IBaseOrTargetUnit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents btn_save_to_db As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents textbox_dump_convention As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents textbox_rotation_convention As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

    Private editedDrillRig As DrillRig
    Private allowUserToLeaveForm As Boolean
    Private isClosingForm As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' Components are released only on explicit disposal (disposing is True), not from a
            ' finalizer, and only if the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
