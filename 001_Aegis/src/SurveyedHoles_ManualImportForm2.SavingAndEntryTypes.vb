' Part of the surveyed-hole manual import form that draws the holes in the selected grid rows into
' the CAD viewport and asks before grid edits are discarded. It also implements the IParentForm
' members and declares the enums for entry types, charge positions and charging options. The
' drawing clears the viewport paths first, so each call shows only the current selection. A flag
' set elsewhere records grid edits, and it decides whether the confirmation dialog appears at all.
Imports System.ComponentModel
Imports Aegis.AppInfoHelper
Imports Aegis.MineLevel
Imports calmeZo.UI.Controls
Imports UU_CAD
Imports UUBase.Common.BindingList
Imports UUBase.Common.Core

Partial Public Class SurveyedHoles_ManualImportForm2
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChangedNotification, IParentForm

    ' Tracks if the user has changed anything in the data GRID 1 so we know whether or not to display a warning when changing the input type from CSV to Manual Input
    Private mHasGridBeenModified As Boolean

    ''' <summary>
    ''' Colour given to each planned hole's polyline in the viewport, kept apart from the surveyed
    ''' colour so the two paths can be told apart.
    ''' </summary>
    Private PlannedHoleCadColor As Color
    Private SurveyedHoleCadColor As Color

    ''' <summary>
    ''' Backing field for ControlsEnabled; this file only stores the value and changes no control
    ''' with it.
    ''' </summary>
    Private mControlsEnabled As Boolean

    ''' <summary>
    ''' Clearing comes before the selection check, so an empty selection leaves the viewport empty
    ''' rather than showing stale paths.
    ''' </summary>
    Private Sub CalculateDatumCoords()
        If CadViewport IsNot Nothing Then
            CadViewport.CADPaths.Clear()
        End If

        If SurveyedHolesManualImportGrid1.SelectedRows Is Nothing OrElse SurveyedHolesManualImportGrid1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        For Each b As BindingEntry In SurveyedHolesManualImportGrid1.SelectedRows
            ' A hole may lack either its planned or its surveyed version, so each is drawn only
            ' when present.
            If b.Hole.Planned IsNot Nothing Then
                CadViewport.CADPaths.Add(New CADLinearPath(b.Hole.Planned.Polyline.Points, PlannedHoleCadColor))
            End If

            If b.Hole.Surveyed IsNot Nothing Then
                CadViewport.CADPaths.Add(New CADLinearPath(b.Hole.Surveyed.Polyline.Points, SurveyedHoleCadColor))
            End If
        Next

        Dim holes As New List(Of Hole)
        For Each entry As BindingEntry In SurveyedHolesManualImportGrid1.SelectedRows
            holes.Add(entry.Hole)
        Next

        For Each selectedHole As Hole In holes
            If selectedHole.Planned IsNot Nothing Then
                CadViewport.CADPaths.Add(New CADLinearPath(selectedHole.Planned.Polyline.Points, PlannedHoleCadColor))
            End If

            If selectedHole.Surveyed IsNot Nothing Then
                CadViewport.CADPaths.Add(New CADLinearPath(selectedHole.Surveyed.Polyline.Points, SurveyedHoleCadColor))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when the caller may go ahead and discard the grid. An unmodified grid skips the
    ''' dialog entirely.
    ''' </summary>
    Private Function ConfirmLoseSettingsIfNeeded() As Boolean
        ' Sanity checks
        If Not mHasGridBeenModified Then Return True

        ' Button2 (No) is the default, so pressing Enter keeps the entered data.
        Dim DialogResult = MessageBox.Show(Me,
                                           My.Resources.UI_Strings.str_Changing_the_input_type_will_erase_all,
                                           My.Resources.UI_Strings.str_Aegis_Clear_entered_data,
                                           MessageBoxButtons.YesNo,
                                           MessageBoxIcon.Question,
                                           MessageBoxDefaultButton.Button2)

        ' Only an explicit No blocks the change; Yes returns True below.
        If DialogResult = Windows.Forms.DialogResult.No Then
            Return False
        End If

        Return True
    End Function

    Private Sub SurveyedHoles_ManualImportForm_Closing(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_IMPORT_SURVEYED_HOLES__MANUAL__WINDOW__)
    End Sub

    Public ReadOnly Property BottomRight As Point Implements IParentForm.BottomRight
        Get
            ' Right and Bottom are Left plus Width and Top plus Height, e.g. Left 100 and Width
            ' 400 give an X of 500.
            Return New Point(Right, Bottom)
        End Get
    End Property

    Public Property ControlsEnabled As Boolean Implements IParentForm.ControlsEnabled
        Get
            Return mControlsEnabled
        End Get
        Set(value As Boolean)
            mControlsEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Makes sure that the form window comes into focus on the users desktop and is not hidden behind the main form window.
    ''' </summary>
    Public Sub focus() Implements IParentForm.focus
        ' VB names are case-insensitive, so MyBase is needed to reach Control.Focus instead of
        ' recursing into this method.
        MyBase.Focus()
    End Sub

    Public Sub ShowChildForm(child As ChildFormSuperClass) Implements IParentForm.ShowChildForm
        ' Passing Me makes this form the owner, so the child stays in front of it.
        child.Show(Me)
    End Sub

    Public Sub Save() Implements IParentForm.Save

    End Sub

    ''' <summary>
    ''' Each value is a distinct bit, so a bitwise Or such as Collar Or Toe gives 3 and both parts
    ''' stay recoverable.
    ''' </summary>
    Public Enum EntryType
        Collar = 1
        Toe = 2
        Length = 4
        CollarAndToe = 8
        CollarLengthAndRotation = 16
    End Enum

    Public Enum ChargePositions
        <LocalizableDescription("str_Toe_and_Length")>
        ToeAndLength
        <LocalizableDescription("str_Collar_and_Length")>
        CollarAndLength
        <LocalizableDescription("str_Collar_and_Toe")>
        CollarAndToe
    End Enum

    Public Enum ChargingEnum
        ''' <summary>
        ''' None is 0, the default for a new value, and its description means charges and blasts are
        ''' removed.
        ''' </summary>
        <LocalizableDescription("str_Remove_Charges_and_Blasts")> None
        <LocalizableDescription("str_Keep_Charges")> Charges
        <LocalizableDescription("str_Keep_Charges_and_Blasts")> ChargesAndBlast
    End Enum

End Class
