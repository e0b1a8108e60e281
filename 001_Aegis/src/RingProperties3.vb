' Dialog that renames a ring live and shows whether it holds locked or surveyed holes. The
' constructor keeps the starting Id. OK sets a flag before closing, and the closing handler
' restores the kept Id unless that flag is set, so Cancel or the close box undo the rename.
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Public Class RingProperties3

    ''' <summary>
    ''' Id kept at construction for reverting: a ring "R1" typed to "R2" and then cancelled goes
    ''' back to "R1".
    ''' </summary>
    Private _analysis_id As String

    Private _ring As RingEntity
    Private _ringModel As Zaldazo.RingEntityModel

    Private _okPressed As Boolean = False

    ''' <summary>
    ''' The ring's name (changed at once, given back unless the form is closed with OK) and its figures; the
    ''' figures' tab comes first when showFigures.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, ring As RingEntity, showFigures As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        _ring = ring
        _analysis_id = ring.Id
        txt_ring_name.Text = ring.Id
        lbl_locked.Text = If(ring.ContainsLockedHoles, My.Resources.UI_Strings.str_Yes, My.Resources.UI_Strings.str_No)
        lbl_surveyedholes.Text = If(ring.ContainsSurveyedHoles, My.Resources.UI_Strings.str_Yes, My.Resources.UI_Strings.str_No)
        ' Each keystroke writes straight to the ring, so the new Id is live before OK.
        AddHandler txt_ring_name.TextChanged, Sub() _ring.Id = txt_ring_name.Text
        If showFigures Then SuperTabControl.SelectedTab = SuperTabItem3
        AddHandler Me.FormClosing, AddressOf OnFormClosing
        AddHandler Me.HelpButtonClicked, AddressOf RingProperties_HelpButtonClicked
    End Sub


    Public ReadOnly Property RingModel As Zaldazo.RingEntityModel
        Get
            ' Built on first read and reused afterwards, always wrapping the same ring.
            If _ringModel Is Nothing Then
                _ringModel = New Zaldazo.RingEntityModel(_ring)
            End If
            Return _ringModel
        End Get
    End Property


    Public Sub cancelbuttonpressed(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub


    Public Sub okbuttonpressed(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ok.Click
        ' Set before Close so OnFormClosing sees it and keeps the new Id.
        _okPressed = True
        Me.Close()
    End Sub


    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As EventArgs)

        If Not _okPressed Then

            If _ring IsNot Nothing Then
                _ring.Id = _analysis_id
            End If

        End If

    End Sub


    Private Sub RingProperties_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RING_PROPERTIES_WINDOW)
    End Sub
End Class
