Imports System.ComponentModel

Namespace Common.Components
Partial Public Class StringTextBox
    Inherits TextBox

    ''' <summary>
    ''' Makes only the first click after the box gains focus select all the text. Later clicks place
    ''' the caret normally until focus is lost.
    ''' </summary>
    Private isSelectAllAlreadyHandled As Boolean

    ' Caching is necessary for checking if the Text has really been changed.
    Protected Property CachedText As String
    Protected Property IsValidatingEventRaised As Boolean

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As EventArgs)

        ' Select All text after mouse click into TextBox, otherwise deselect it after that.
        If Not isSelectAllAlreadyHandled Then
            SelectAll()
            isSelectAllAlreadyHandled = True
        End If

        MyBase.OnClick(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        isSelectAllAlreadyHandled = False
        MyBase.OnLostFocus(e)
    End Sub

    Public Sub SetCacheValue()
        Me.CachedText = Text
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        ' Validating handlers run only when the text differs from the cached value. Otherwise
        ' Validating is skipped, and Validated is skipped through the flag below.
        If String.Compare(CachedText, Text) <> 0 Then
            ' Links this Validating pass to the Validated call that follows it.
            IsValidatingEventRaised = True
            MyBase.OnValidating(e)
        End If
    End Sub

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        If IsValidatingEventRaised Then
            ' The cache moves forward only after Validated, so the next unchanged text counts as
            ' no change.
            CachedText = Text
            IsValidatingEventRaised = False

            MyBase.OnValidated(e)
        End If
    End Sub

#Region "Mirrors"

    Private mirrorList As List(Of StringTextBox)

    Public ReadOnly Property Mirrors() As List(Of StringTextBox)
        Get
            Return mirrorList
        End Get
    End Property

    Public Event MirrorValidated(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub AddMirror(ByVal mirror As StringTextBox)
        ' Add this TextBox to the mirrors list if this method is invoked for the first time.
        If mirrorList Is Nothing Then
            mirrorList = New List(Of StringTextBox)()
            ' The owner joins its own list, so the sync loop treats it like any mirror.
            mirrorList.Add(Me)

            ' Runs once, when the list is first created.
            AddHandler TextChanged, AddressOf mirror_TextChanged
        End If

        ' A duplicate is ignored, so its handlers are never attached twice.
        If mirrorList.Contains(mirror) = False Then
            mirrorList.Add(mirror)

            ' Set mirror's value the same as control's.
            mirror.Text = Me.Text
            ' The copied text counts as already validated in the mirror.
            mirror.SetCacheValue()

            ' Set handlers.
            AddHandler mirror.TextChanged, AddressOf mirror_TextChanged
            AddHandler mirror.Validated, AddressOf mirror_Validated
        End If
    End Sub

#Region "Event Handlers"

    Private Sub mirror_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        If sender Is Nothing Then
            Return
        End If

        Dim tb As StringTextBox = DirectCast(sender, StringTextBox)

        ' If mirrors is null or empty, nothing to do here.
        If mirrorList Is Nothing OrElse mirrorList.Count <= 0 Then
            Return
        End If

        ' Disable TextChanged event, then set Text property for all controls except the current one
        ' and finally reenable TextChanged.
        ' This enable event firing only for the control, whose Text changed through UI (Text property synchronization doesn't raise TextChanged event)
        For Each mirror As StringTextBox In mirrorList
            If mirror.Equals(tb) Then
                Continue For
            End If

            ' This handler is detached so that setting the mirror's text cannot run it again for
            ' that mirror.
            RemoveHandler mirror.TextChanged, AddressOf mirror_TextChanged
            mirror.Text = tb.Text
            mirror.SetCacheValue()
            AddHandler mirror.TextChanged, AddressOf mirror_TextChanged
        Next
    End Sub

    Private Sub mirror_Validated(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender is always the owner, not the mirror that validated.
        RaiseEvent MirrorValidated(Me, e)
    End Sub

#End Region

#End Region

    Public Sub TriggerValidatedEvent()
        ' Raises Validated without the change check and without updating the cache.
        MyBase.OnValidated(New EventArgs())
    End Sub
End Class
End Namespace
