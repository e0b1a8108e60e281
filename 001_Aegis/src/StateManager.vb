Public Class StateManager
    Private state As UIState
    Private viewport As UU_CAD.CADViewportControl

    Private allStates As List(Of UIState)

    Private cancelState As UIState

    Public Delegate Sub StateEndedEventHandler(ByVal state As UIState)
    Public Event StateEnded As StateEndedEventHandler

    Friend ReadOnly Property CurrentState() As UIState
        Get
            Return state
        End Get
    End Property

    ''' <summary>
    ''' Cancelling ends the current state without starting another.
    ''' </summary>
    Private Sub cancelHandler(ByVal sender As Object, ByVal e As EventArgs)
        execute(Nothing)
    End Sub

    Friend Sub attach(ByVal state As UIState, ByVal btn As DevComponents.DotNetBar.ButtonItem)
        Dim canStayActive As Boolean = False

        btn.AutoCheckOnClick = True
        canStayActive = True

        ' A button already bound to another state is shared, so the new state is bound with
        ' canStayActive False.
        For Each s As UIState In allStates
            If s.Button Is btn Then
                canStayActive = False
            End If
        Next

        state.BindButtonToState(btn, canStayActive)

        allStates.Add(state)
    End Sub

    Friend Sub attachSubBtn(ByVal state As UIState, ByVal btn As DevComponents.DotNetBar.ButtonItem)
        state.bindSubButtonToState(btn)

        ' Sub-buttons may be attached repeatedly for one state; it is listed once.
        If Not allStates.Contains(state) Then
            allStates.Add(state)
        End If
    End Sub

    Friend Sub execute(ByVal s As UIState)
        ' Executing the active state again skips ending it and runs hasFocus and beginState once
        ' more.
        If state IsNot Nothing AndAlso state IsNot s Then
            Dim endedState As UIState = state
            state.hasFocus(False)

            If viewport IsNot Nothing Then
                viewport.cancelPointEntry()
                viewport.showHint(Nothing)
            End If

            If state IsNot Nothing Then
                state.endState()
            End If

            ' Cleared before raising StateEnded so listeners see no current state.
            state = Nothing
            RaiseEvent StateEnded(endedState)

            ' With no successor the method returns here, so the camera restore below runs only
            ' when nothing was active.
            If s Is Nothing Then
                Return
            End If
        End If

        state = s

        If state IsNot Nothing Then
            state.hasFocus(True)
            state.beginState()
        Else
            If cancelState IsNot Nothing Then
                cancelState.restoreCamera()
            End If
        End If

        If viewport IsNot Nothing Then
            viewport.CancelContextMenuItemVisible = state IsNot Nothing
        End If
    End Sub

    Friend Sub cancelCurrentlyActiveState(ByVal s As UIState)
        ' No effect unless s is the active state.
        If state Is s Then
            execute(Nothing)
        End If
    End Sub

    Public Sub New(ByVal viewport As UU_CAD.CADViewportControl)
        Me.viewport = viewport
        allStates = New List(Of UIState)
    End Sub
End Class
