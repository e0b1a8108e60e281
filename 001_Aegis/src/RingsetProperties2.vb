' Dialog that binds a ring set's ID and Comments to text boxes and snapshots both values when it
' is built. OK sets a flag before closing; every other way of closing leaves it false, so the
' FormClosed handler writes the snapshot back.
Imports System.ComponentModel
Public Class RingsetProperties2

    Dim mComments As String
    Dim mID As String
    Dim thisRingset As RingSet
    Dim ok As Boolean

    ''' <summary>Name and comments of a ring set, edited in place; cancel puts the old ones back (AppyChanges).</summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet, readOnlyView As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        thisRingset = ringSet
        mComments = ringSet.Comments
        mID = ringSet.ID
        ' OnValidation pushes edits into the ring set as each box validates, before OK is pressed,
        ' so the snapshot taken above is the only copy of the old values.
        txt_name.DataBindings.Add("Text", ringSet, NameOf(RingSet.ID), False, DataSourceUpdateMode.OnValidation)
        txtb_description.DataBindings.Add("Text", ringSet, NameOf(RingSet.Comments), False, DataSourceUpdateMode.OnValidation)
        lbl_rings.Text = ringSet.RingEntities.Count.ToString()
        txt_name.ReadOnly = readOnlyView
        txtb_description.ReadOnly = readOnlyView
        btn_ok.Enabled = Not readOnlyView
        ' Runs on every close path, including the title-bar close box, which then acts like
        ' cancel.
        AddHandler FormClosed, AddressOf AppyChanges
        AddHandler HelpButtonClicked, AddressOf RingsetProperties2_HelpButtonClicked
    End Sub

    Public Sub cancelbuttonpressed(sender As Object, e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Public Sub okbuttonpressed(sender As Object, e As System.EventArgs) Handles btn_ok.Click
        Me.ok = True
        Me.Close()
    End Sub

    Public Sub AppyChanges(sender As Object, e As System.EventArgs)
        If ok = False Then
            thisRingset.Comments = mComments
            ' A null or empty original ID is not restored, so an ID typed in a cancelled dialog
            ' stays.
            If Not String.IsNullOrEmpty(mID) Then
                thisRingset.ID = mID
            End If
        End If
    End Sub

    Private Sub RingsetProperties2_HelpButtonClicked(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RING_SET_PROPERTIES_WINDOW)
    End Sub

End Class
