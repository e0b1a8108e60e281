' Lets the user choose an angular convention for a drill rig and previews it. The constructor
' loads either the rotation list or the dump list from the global settings, preselects the rig's
' current convention and shows it. Changing the combo selection refreshes the eight direction
' boxes. OK writes the selection back to the matching rig property, while Cancel only closes.
Imports UU_CAD
Imports UUBase.Common
Imports CalteNor.Extensions
Imports UUBase.Common.Classes

Public Class ChangeDrillsAngularConvention : Inherits ChildFormSuperClass

    ''' <summary>
    ''' Chooses which of the rig's two conventions the dialog edits. The same value picks both the
    ''' list loaded at construction and the property written on OK.
    ''' </summary>
    Public Enum ConventionNotation As Integer
        Rotation = 0
        Dump = 1
    End Enum

    Private _notation As ConventionNotation
    ''' <summary>
    ''' The rig whose convention property okButton_Click overwrites. It is held from construction
    ''' until the dialog closes.
    ''' </summary>
    Private _drillRig As UUBase.Common.Core.DrillRig

    ''' <summary>The drill rig's rotation or dump convention, chosen among the program's conventions of that kind.</summary>
    Public Sub New(globalSettings As GlobalSettings, drillRig As UUBase.Common.Core.DrillRig, notation As ConventionNotation)
        MyBase.New(globalSettings)
        InitializeComponent()
        _drillRig = drillRig
        _notation = notation
        Dim current As AngularConverter
        ' Every value other than Rotation takes the dump branch.
        If notation = ConventionNotation.Rotation Then
            cbo_rotation_conventions.Initialize(globalSettings.RotationConventions)
            current = drillRig.RotationAngularConvention
        Else
            cbo_rotation_conventions.Initialize(globalSettings.DumpConventions)
            current = drillRig.DumpAngularConvention
        End If
        ' With no current convention, nothing is preselected and the boxes keep their designer
        ' values until the user picks one.
        If current IsNot Nothing Then
            cbo_rotation_conventions.SelectedConvention = current
            UpdateControl(current)
        End If
    End Sub

    ''' <summary>
    ''' Copies the converter's prefix, value and suffix into each compass box. Axis boxes read the
    ''' matching axis fields. The diagonal boxes read quadrants counterclockwise from northeast:
    ''' NE=1, NW=2, SW=3, SE=4.
    ''' </summary>
    Private Sub UpdateControl(ByVal angularConverter As AngularConverter)
        With angularConverter
            Me.NorthAngleBox.Prefix = .NorthAxisPrefix
            Me.NorthAngleBox.Value = .NorthAxisValue
            Me.NorthAngleBox.Suffix = .NorthAxisPostfix

            Me.NorthEastAngleBox.Prefix = .Quadrant1Prefix
            Me.NorthEastAngleBox.Value = .Quadrant1Value
            Me.NorthEastAngleBox.Suffix = .Quadrant1Postfix

            Me.EastAngleBox.Prefix = .EastAxisPrefix
            Me.EastAngleBox.Value = .EastAxisValue
            Me.EastAngleBox.Suffix = .EastAxisPostfix

            Me.SouthEastAngleBox.Prefix = .Quadrant4Prefix
            Me.SouthEastAngleBox.Value = .Quadrant4Value
            Me.SouthEastAngleBox.Suffix = .Quadrant4Postfix

            Me.SouthAngleBox.Prefix = .SouthAxisPrefix
            Me.SouthAngleBox.Value = .SouthAxisValue
            Me.SouthAngleBox.Suffix = .SouthAxisPostfix

            Me.SouthWestAngleBox.Prefix = .Quadrant3Prefix
            Me.SouthWestAngleBox.Value = .Quadrant3Value
            Me.SouthWestAngleBox.Suffix = .Quadrant3Postfix

            Me.WestAngleBox.Prefix = .WestAxisPrefix
            Me.WestAngleBox.Value = .WestAxisValue
            Me.WestAngleBox.Suffix = .WestAxisPostfix

            Me.NorthWestAngleBox.Prefix = .Quadrant2Prefix
            Me.NorthWestAngleBox.Value = .Quadrant2Value
            Me.NorthWestAngleBox.Suffix = .Quadrant2Postfix
        End With
    End Sub

    Public Sub cbo_rotation_conventions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_rotation_conventions.SelectedIndexChanged
        ' Re-reading the selection keeps the preview equal to what okButton_Click would save.
        Me.UpdateControl(cbo_rotation_conventions.SelectedConvention)
    End Sub

    Private Sub okButton_Click(ByVal o As Object, ByVal e As EventArgs) Handles okButton.Click
        ' Only this path changes the rig, so closing by any other route keeps the old convention.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Select Case Me._notation
            Case ConventionNotation.Rotation
                Me._drillRig.RotationAngularConvention = Me.cbo_rotation_conventions.SelectedConvention
            Case ConventionNotation.Dump
                Me._drillRig.DumpAngularConvention = Me.cbo_rotation_conventions.SelectedConvention
        End Select
        Me.Close()
    End Sub

    Private Sub DiscardButton_Click(ByVal o As Object, ByVal e As EventArgs) Handles abortButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
